' Collects sales lines from invoices and point-of-sale coupons into a per-user working table and
' shows them in a grid for commission maintenance. Localizar deletes the user's earlier rows,
' builds one WHERE clause from the filter boxes plus the session's branch and company, copies the
' matching rows from both source views tagged NFV and PDV, and then calls Carrega_Grid.
' Carrega_Grid refills Ds_Pesquisa from a view over that table, limited to the current user, and
' binds it through Bs_Pesquisa to dgv_Pesquisa. Codigo_Usuario keys the delete, both inserts and
' the read, so rows of other users are neither removed nor shown. Each step reports its progress
' in the status bar of frm_Principal.
Partial Public Class frm_Comissao_Manutencao
    Inherits System.Windows.Forms.Form


#Region "Diversos"
    Private Sub Carrega_Imagens()
        Try
            ' The menu bar and every button draw their icons from the image list owned by
            ' frm_Principal, so the indexes below refer to positions in that shared list.
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Executar.Image = frm_Principal.img_Menus.Images(20)

            Me.btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            Me.btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
            Me.btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            Me.btn_Importar_Arquivo.Image = frm_Principal.img_Menus.Images(78)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)

        Catch ex As Exception
            ' A failure, such as an index missing from the shared list, is passed to Trata_Erros
            ' along with the method name, and the form keeps working without the images.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a semicolon-separated list of codes into the right side of a chain of equality tests
    ''' that callers place after "CD_MATERIAL = ". For example, "12; 34;ab" gives "12 OR CD_MATERIAL
    ''' = 34".
    ''' </summary>
    Private Function Lista_Materiais(ByVal strCodigos As String) As String
        Dim lstCodigos As New List(Of String)
        For Each strCodigo As String In Split(strCodigos, ";")
            ' Only trimmed pieces made up entirely of digits are kept, so blanks and text such as
            ' "ab" are dropped and never reach the SQL.
            If Trim(strCodigo) <> "" AndAlso Trim(strCodigo).All(AddressOf Char.IsDigit) Then lstCodigos.Add(Trim(strCodigo))
        Next
        ' When no valid code remains, "0" is returned so the clause still parses. Carrega_Grid
        ' shows only rows with CD_MATERIAL > 0, so the match on 0 adds nothing to the grid.
        If lstCodigos.Count = 0 Then lstCodigos.Add("0")
        Return Join(lstCodigos.ToArray(), " OR CD_MATERIAL = ")
    End Function
#End Region

#Region "Localizar"
    Private Sub Localizar()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' The working table is cleared for this user before every search, so the grid never
            ' mixes old results with new ones.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_MANUTENCAO_COMISSAO_FATURAMENTO WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Filtros."
            Application.DoEvents()

            Dim strFiltros As String = ""

            ' Branch and company always limit the search; the other filters are ANDed on only when
            ' their boxes hold a usable value.
            strFiltros = " (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA  = " & Codigo_Empresa & ")"

            ' With a product but no service, the product codes alone filter. The block below then
            ' adds nothing, because its ElseIf needs a service.
            If Trim(txt_Produto.Text) <> "" AndAlso Trim(txt_Servico.Text) = "" Then strFiltros = strFiltros & " AND (CD_MATERIAL = " & Lista_Materiais(txt_Produto.Text) & ")"
            If Trim(txt_Produto.Text) <> "" AndAlso Trim(txt_Servico.Text) <> "" Then
                ' With both boxes filled, a row matches if its material is in either list, so
                ' products and services are combined with OR, not AND.
                strFiltros = strFiltros & " AND ((CD_MATERIAL = " & Lista_Materiais(txt_Produto.Text) & ") OR (CD_MATERIAL = " & Lista_Materiais(txt_Servico.Text) & "))"
            ElseIf Trim(txt_Servico.Text) <> "" Then
                strFiltros = strFiltros & " AND (CD_MATERIAL = " & Lista_Materiais(txt_Servico.Text) & ")"
            End If
            ' Subgroup, brand and seller are applied only when their text is numeric, and that
            ' text goes into the clause as typed.
            If IsNumeric(txt_SubGrupo.Text) Then strFiltros = strFiltros & " AND (CD_SUBGRUPO = " & txt_SubGrupo.Text & ")"
            If IsNumeric(txt_Marca.Text) Then strFiltros = strFiltros & " AND (CD_MARCA = " & txt_Marca.Text & ")"
            If IsNumeric(txt_Vendedor.Text) Then strFiltros = strFiltros & " AND (CD_VENDEDOR = " & txt_Vendedor.Text & ") "
            ' The date range is added only when the final date parses; a start date that does not
            ' parse takes the final date, as the date fields do. Both ends are sent as
            ' yyyy-MM-dd literals, and BETWEEN includes both days.
            If IsDate(txt_DtEmissao_Final.Text) Then strFiltros = strFiltros & " AND (CONVERT(DATE, DT_EMISSAO, 102) BETWEEN CONVERT(DATETIME, '" & Format(CDate(If(IsDate(txt_DtEmissao_Inicial.Text), txt_DtEmissao_Inicial.Text, txt_DtEmissao_Final.Text)), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Final.Text), "yyyy-MM-dd") & "', 102))"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Notas de Venda."
            Application.DoEvents()

            ' The current percentage and value are stored rounded to two places, while the same
            ' source columns go unrounded into the _ANTERIOR fields, with the seller copied to
            ' CD_VENDEDOR_ANTERIOR, so the original figures stay beside the editable ones.
            ConexaoBd.CnBanco.Execute("INSERT INTO " & _
                                                " dbo.TMP_MANUTENCAO_COMISSAO_FATURAMENTO " & _
                                                  "(CD_USUARIO, DS_ORIGEM, " & _
                                                   "CD_VENDEDOR, CD_MATERIAL, VL_TOTAL, PR_COMISSAO, " & _
                                                   "VL_COMISSAO, " & _
                                                   "CD_SUBGRUPO, CD_MARCA, CD_ID_ORIGEM, NR_DOCUMENTO, DT_EMISSAO, " & _
                                                   "PR_COMISSAO_ANTERIOR, VL_COMISSAO_ANTERIOR, CD_VENDEDOR_ANTERIOR) " & _
                                                " SELECT " & _
                                                        Codigo_Usuario & ", " & _
                                                        "'NFV' AS DS_ORIGEM, " & _
                                                         "CD_VENDEDOR, " & _
                                                         "CD_MATERIAL, " & _
                                                         "VL_TOTAL, " & _
                                                         "ROUND(PR_COMISSAO,2,0), " & _
                                                         "ROUND(VL_COMISSAO,2,0), " & _
                                                         "CD_SUBGRUPO, " & _
                                                         "CD_MARCA, " & _
                                                         "CD_ID_ORIGEM, " & _
                                                         "NR_DOCUMENTO, " & _
                                                         "DT_EMISSAO, " & _
                                                         "PR_COMISSAO, " & _
                                                         "VL_COMISSAO, " & _
                                                         "CD_VENDEDOR " & _
                                                " FROM " & _
                                                    "DBO.SRE_TMP_MANUTENCAO_COMISSAO_NOTAS_FATURAMENTO " & _
                                                " WHERE " & strFiltros)

            ' The coupon insert reuses the same strFiltros, so both source views must expose every
            ' column the clause names.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cupons Emitidos."
            Application.DoEvents()

            ConexaoBd.CnBanco.Execute("INSERT INTO " & _
                                                " dbo.TMP_MANUTENCAO_COMISSAO_FATURAMENTO " & _
                                                  "(CD_USUARIO, DS_ORIGEM, " & _
                                                   "CD_VENDEDOR, CD_MATERIAL, VL_TOTAL, PR_COMISSAO, " & _
                                                   "VL_COMISSAO, " & _
                                                   "CD_SUBGRUPO, CD_MARCA, CD_ID_ORIGEM, NR_DOCUMENTO, DT_EMISSAO, " & _
                                                   "PR_COMISSAO_ANTERIOR, VL_COMISSAO_ANTERIOR, CD_VENDEDOR_ANTERIOR) " & _
                                                " SELECT " & _
                                                        Codigo_Usuario & ", " & _
                                                        "'PDV' AS DS_ORIGEM, " & _
                                                         "CD_VENDEDOR, " & _
                                                         "CD_MATERIAL, " & _
                                                         "VL_TOTAL, " & _
                                                         "ROUND(PR_COMISSAO,2,0), " & _
                                                         "ROUND(VL_COMISSAO,2,0), " & _
                                                         "CD_SUBGRUPO, " & _
                                                         "CD_MARCA, " & _
                                                         "CD_ID_ORIGEM, " & _
                                                         "NR_DOCUMENTO, " & _
                                                         "DT_EMISSAO, " & _
                                                         "PR_COMISSAO, " & _
                                                         "VL_COMISSAO, " & _
                                                         "CD_VENDEDOR " & _
                                                " FROM " & _
                                                    "DBO.SRE_TMP_MANUTENCAO_COMISSAO_PDV " & _
                                                " WHERE " & strFiltros)

            ' The grid is filled only after both inserts, so it shows invoice and coupon rows
            ' together.
            Call Carrega_Grid()
            ' After the reload, txt_DescCampo is set from the text of whichever control has focus,
            ' if any.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Public Sub Carrega_Grid()
        Try
            Dim strFiltros, strSQL As String

            strFiltros = ""
            strSQL = ""

            ' Only this user's rows with a material code above zero are read, sorted by issue
            ' date.
            strFiltros = "(CD_MATERIAL > 0) AND (CD_USUARIO = " & Codigo_Usuario & ")"
            strSQL = "SELECT * FROM DBO.SRE_TMP_MANUTENCAO_COMISSAO_FATURAMENTO WHERE (" & strFiltros & ") ORDER BY DT_EMISSAO "

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

            Call Loading_Inicia(False)

            'Limpa a tabela de dados
            Ds_Pesquisa.Clear()

            ' The adapter is built from the connection string, so it opens its own OLE DB
            ' connection rather than reusing CnBanco itself.
            Dt_Adapter = New Data.OleDb.OleDbDataAdapter(strSQL, ConexaoBd.CnBanco.ConnectionString)
            Dt_Adapter.Fill(Ds_Pesquisa, "SRE_TMP_MANUTENCAO_COMISSAO_FATURAMENTO")

            Bs_Pesquisa.DataSource = Ds_Pesquisa
            ' The binding source points at the table Fill just created, and the grid binds to the
            ' binding source, not directly to the dataset.
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("SRE_TMP_MANUTENCAO_COMISSAO_FATURAMENTO").TableName

            dgv_Pesquisa.DataSource = Bs_Pesquisa

            Call Loading_Fim(False)

            ' When nothing matches, the user is told to check the criteria; otherwise focus moves
            ' to the grid.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & vbCr & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            ' The position goes back to the first row, whether or not rows were found.
            Bs_Pesquisa.MoveFirst()

            strFiltros = String.Empty
            strSQL = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
