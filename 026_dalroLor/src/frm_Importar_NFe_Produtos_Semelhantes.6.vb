' Links the rows of the NFe grid to goods of an import declaration and records each pairing as a
' product-supplier entry. It also builds the material search query and handles the XML search
' field and the info button. VincularProdutosDI reads the grid's bound items and updates the
' Mercadoria objects in listaMercadoriasDI. When cdFornecedorDI is set, it also writes
' TBL_MATERIAIS_FORNECEDOR through CnBanco. A failure there sets _alteracoesNaoSalvas, so the next
' Enter in txtXml offers to save before PesquisaXml reloads.
Imports System.Text
Imports calviFen.DeclaracaoImportacao.Entities
Imports calviFen.IntegracaoContabil.Entities

Partial Public Class frm_Importar_NFe_Produtos_Semelhantes
    Inherits System.Windows.Forms.Form

    Public Delegate Sub ConsultarEstoqueCallback()

    ''' <summary>
    ''' Walks every grid row and copies the linked material onto the matching declaration item. When
    ''' a supplier is known, it also creates or updates that supplier's product link in the
    ''' database.
    ''' </summary>
    Private Sub VincularProdutosDI()
        Try
            For i As Long = 0 To dgv_NFe.RowCount - 1
                Dim cmb = dgv_NFe.Rows(i).DataBoundItem
                ' Only rows whose linked code is numeric and above zero are processed. A blank,
                ' "0" or text value leaves that row's item untouched.
                If IsNumeric(cmb.CD_MATERIAL_VINCULADO) AndAlso cmb.CD_MATERIAL_VINCULADO > 0 Then

                    ' The item is matched on both the addition number and the sequential item
                    ' number. If several items match, the first one is taken.
                    Dim mercadoria As Mercadoria = (From m As Mercadoria In listaMercadoriasDI
                                                    Where m.NumeroAdicao = cmb.CD_ADICAO And
                                                        m.NumeroSequencialItem = cmb.CD_ID).FirstOrDefault

                    mercadoria.Codigo = cmb.CD_MATERIAL_VINCULADO
                    ' The complementary description is replaced by the material's own description
                    ' from TBL_MATERIAIS, looked up by the linked code.
                    mercadoria.DescricaoComplementar = Busca_Campo_Tabela("", "", "DS_MATERIAL", "TBL_MATERIAIS", "CD_MATERIAL = " & cmb.CD_MATERIAL_VINCULADO, "", "")

                    ' Non-numeric CME or conversion-unit values are skipped, so the item keeps
                    ' whatever value it already had.
                    If IsNumeric(cmb.CD_CME) Then mercadoria.CdCME = cmb.CD_CME
                    If IsNumeric(cmb.CD_UNIDADE_CONVERSAO) Then mercadoria.CdUnidadeConversao = cmb.CD_UNIDADE_CONVERSAO

                    If cdFornecedorDI > 0 Then 'verifica se existe vinculo entre produto e fornecedor
                        ' The next item number is computed before the existence check, but it is
                        ' only used by the INSERT branch.
                        Dim cdItem As Integer = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_FORNECEDOR", String.Format("CD_MATERIAL = {0}", mercadoria.Codigo))

                        ' A link is identified by material, supplier and supplier product name.
                        ' The name is cut to 250 characters and single quotes are doubled. For
                        ' example, a 300-character description compares only its first 250
                        ' characters, and D'agua becomes D''agua.
                        If Busca_Count("TBL_MATERIAIS_FORNECEDOR",
                                       String.Format("CD_MATERIAL = {0} AND CD_FORNECEDOR = {1} AND DS_NOME_PRODUTO_FORNECEDOR = '{2}'",
                                                     mercadoria.Codigo,
                                                     cdFornecedorDI,
                                                     mercadoria.DescricaoMercadoria.Substring(0, Math.Min(mercadoria.DescricaoMercadoria.Length, 250)).Replace("'", "''"))) > 0 Then

                            ' The existing link is updated only when at least one of the two codes
                            ' is positive. A zero code is written as NULL: for CdCME 5 and unit 0,
                            ' the update sets CD_CME = 5 and CD_UNIDADE_CONVERSAO = NULL.
                            If mercadoria.CdCME > 0 Or mercadoria.CdUnidadeConversao > 0 Then
                                CnBanco.Execute(String.Format("UPDATE DBO.TBL_MATERIAIS_FORNECEDOR SET CD_CME = {0}, CD_UNIDADE_CONVERSAO = {1} WHERE CD_MATERIAL = {2} AND CD_FORNECEDOR = {3} AND DS_NOME_PRODUTO_FORNECEDOR = '{4}'",
                                                             IIf(mercadoria.CdCME > 0, mercadoria.CdCME, "NULL"),
                                                             IIf(mercadoria.CdUnidadeConversao > 0, mercadoria.CdUnidadeConversao, "NULL"),
                                                             mercadoria.Codigo,
                                                             cdFornecedorDI,
                                                             mercadoria.DescricaoMercadoria.Substring(0, Math.Min(mercadoria.DescricaoMercadoria.Length, 250)).Replace("'", "''")))
                            End If
                        Else
                            ' A new link gets an empty supplier material code and the current user
                            ' in both user columns. Both dates take the server's GETDATE().
                            CnBanco.Execute(String.Format("INSERT INTO DBO.TBL_MATERIAIS_FORNECEDOR (CD_MATERIAL,        CD_CME,                                                CD_FORNECEDOR,    CD_ITEM,                    CD_MATERIAL_FORNECEDOR, DS_NOME_PRODUTO_FORNECEDOR,                                                                            CD_UNIDADE_CONVERSAO,                                                            CD_USUARIO,       CD_USUARIOAT,     DT_CADASTRO, DT_ATUALIZACAO)
                                            VALUES                                    ({0}, {1}, {2}, {3}, '',                     '{4}', {5}, {6}, {7}, GETDATE(),   GETDATE())",
                                         mercadoria.Codigo,
                                         IIf(mercadoria.CdCME > 0, mercadoria.CdCME, "NULL"),
                                         cdFornecedorDI,
                                         cdItem,
                                         mercadoria.DescricaoMercadoria.Substring(0, Math.Min(mercadoria.DescricaoMercadoria.Length, 250)).Replace("'", "''"),
                                         IIf(mercadoria.CdUnidadeConversao > 0, mercadoria.CdUnidadeConversao, "NULL"),
                                         Codigo_Usuario,
                                         Codigo_Usuario))
                        End If
                    End If

                End If
            Next
        Catch ex As Exception
            ' Marking the changes as unsaved makes the next XML search ask the user before
            ' discarding them.
            _alteracoesNaoSalvas = True
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Returns the SQL text for the material search. The branch filter is appended directly after
    ''' filtroSelect with no separator, so together they must form one valid condition.
    ''' </summary>
    Private Function MontarQueryBuscaMateriais(filtroSelect As String) As String
        Dim sQuery As New StringBuilder

        sQuery.AppendLine("SELECT")
        sQuery.AppendLine("CD_MATERIAL,")
        sQuery.AppendLine("DS_MATERIAL,")
        sQuery.AppendLine("CD_IDENTIFICACAO,")
        sQuery.AppendLine("CD_CODBARRA,")
        sQuery.AppendLine("DS_SUBGRUPO,")
        sQuery.AppendLine("DS_GRUPO,")
        sQuery.AppendLine("DS_MARCA,")
        sQuery.AppendLine("CD_NCM,")
        ' A constant text column, so every result row carries the caption for the link button.
        sQuery.AppendLine("'Vincular' AS BTN_VINCULAR,")
        sQuery.AppendLine("CD_ORIGEM,")
        sQuery.AppendLine("DS_TIPOITEM,")
        sQuery.AppendLine("MAT_MARCA.DS_MARCA,")
        sQuery.AppendLine("MAT.X_ATIVO")
        sQuery.AppendLine("FROM")
        sQuery.AppendLine("TBL_MATERIAIS MAT")
        sQuery.AppendLine("INNER JOIN TBL_MATERIAIS_SUBGRUPO MAT_SUBGRUPO ON (MAT.CD_SUBGRUPO = MAT_SUBGRUPO.CD_SUBGRUPO)")
        sQuery.AppendLine("INNER JOIN TBL_MATERIAIS_GRUPO MAT_GRUPO ON (MAT_GRUPO.CD_GRUPO = MAT_SUBGRUPO.CD_GRUPO)")
        ' A left join keeps materials that have no brand, with their brand columns returned as
        ' NULL.
        sQuery.AppendLine("LEFT OUTER JOIN TBL_MATERIAIS_MARCA MAT_MARCA ON (MAT.CD_MARCA = MAT_MARCA.CD_MARCA)")
        sQuery.AppendLine("INNER JOIN TBL_MATERIAIS_TIPO_ITEM MAT_TIPO_ITEM ON (MAT.CD_TIPO_ITEM = MAT_TIPO_ITEM.CD_TIPOITEM)")
        sQuery.AppendLine(String.Format("WHERE {0}", filtroSelect & Get_Filtro_Material_Filial(Me)))

        ' When the toggle is checked, only active materials are listed.
        If btn_ExibirProdutos.Checked Then
            sQuery.AppendLine("AND (MAT.X_ATIVO = 1)")
        End If

        sQuery.AppendLine("ORDER BY DS_MATERIAL")

        Return sQuery.ToString()
    End Function
    ''' <summary>
    ''' Reacts only to Enter. If there are unsaved changes and the grid has rows, Cancel aborts the
    ''' search, Yes saves and then searches, and No discards the changes and searches.
    ''' </summary>
    Private Sub txtXml_KeyDown(sender As Object, e As KeyEventArgs) Handles txtXml.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then

                If _alteracoesNaoSalvas AndAlso dgv_NFe.RowCount > 0 Then
                    Select Case MsgBox(String.Format("Alterações Não Salvas. {0}Salvar Registro(s)?", Chr(13)), MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            Exit Sub
                        Case MsgBoxResult.Yes
                            SalvarAlteracoes()
                    End Select
                End If

                PesquisaXml()

            End If
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            ' Shows table information for the supplier-material table that VincularProdutosDI
            ' writes to.
            Informacao_Tabelas(Me, "TBL_MATERIAIS_FORNECEDOR", "")
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
End Class
