' Builds and runs the load search for the load-assembly screen, fills its grid of loads and a
' second grid with the goods of the selected load, and opens a load for editing. Pesquisar builds
' two SQL filters from the search boxes. The item filter is run against three item views to
' collect matching load codes, and those codes are ANDed into the header filter. ObterSqlGrid
' turns that filter into the grid query. Pesquisar_Itens then loads the detail grid for the
' current header row. Both grids share Nav_Bar, which each load rebinds to the grid it has just
' filled.
Imports System.Text
Imports ADODB
Imports System.Data.OleDb

Partial Public Class frm_Montagem_Cargas
    Inherits System.Windows.Forms.Form

#Region " Procedimentos "

    ''' <summary>
    ''' Gives the toolbar buttons and Nav_Bar their icons from the main form's shared image list.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            '---------------------------------------------------------------------------------------------------------------------------
            ' Alimenta Imagens
            '--------------------------------------------------------------------------------------------------------------------------
            Nav_Bar.ImageList = frm_Principal.img_Menus

            ' Icons are picked by position in frm_Principal.img_Menus, so reordering that list
            ' changes every button here.
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(10)
            btn_Refresh.Image = frm_Principal.img_Menus.Images.Item(83)

            btn_Finalizar.Image = frm_Principal.img_Menus.Images.Item(11)
            btn_CancelaNF.Image = frm_Principal.img_Menus.Images.Item(22)

        Catch ex As Exception
            ' Every Catch in this class sends the message, plus the failing method's name read by
            ' reflection and the form name, to Trata_Erros; no exception leaves these methods.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure both value-range boxes hold a number, which Pesquisar needs because it converts
    ''' them with CDbl without checking.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            If Not IsNumeric(txt_VlInicial.Text) Then txt_VlInicial.Text = 0
            If Not IsNumeric(txt_VlFinal.Text) Then txt_VlFinal.Text = 0
            ' Format "Standard" shows the value with two decimal places and the current culture's
            ' group separator, so an entry of 1500 comes back as 1500 with ",00" or ".00" decimals
            ' and a separator.
            txt_VlInicial.Text = Format(txt_VlInicial.Text, "Standard")
            txt_VlFinal.Text = Format(txt_VlFinal.Text, "Standard")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the search and rebinds both grids. It can be called directly or from Selecionar after
    ''' an edit.
    ''' </summary>
    Private Sub Pesquisar()
        Try
            ' Records this form as the caller only when no caller is already set, so an earlier
            ' value is kept.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            Dim Theselect As String = ""
            ' The header filter always starts with a true-looking condition, so each optional
            ' criterion can simply be appended with " AND (...)".
            Dim Thefilter As String = "(CD_CARGA > 0)"

            If IsNumeric(txt_Rota.Text) Then
                Thefilter = Thefilter & " AND (CD_ROTA  = " & txt_Rota.Text & ")"
            End If

            If IsNumeric(txt_Veiculo.Text) Then
                Thefilter = Thefilter & String.Format(" AND (CD_VEICULO  = {0})", txt_Veiculo.Text)
            End If

            If IsNumeric(txt_Responsavel.Text) Then
                Thefilter = Thefilter & String.Format(" AND (CD_RESPONSAVEL  = {0})", txt_Responsavel.Text)
            End If

            If IsNumeric(txt_Status.Text) Then
                Thefilter = Thefilter & " AND (CD_STATUS = " & txt_Status.Text & ")"
            End If

            ' Both dates of each range are tested, so an empty or invalid start box leaves that
            ' range unused.
            If IsDate(txt_DtInicio.Text) AndAlso IsDate(txt_DtFim.Text) Then
                ' Dates are written as year-month-day text and converted by the server, so the
                ' query does not depend on the client's day/month order.
                Thefilter = Thefilter & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format$(CDate(txt_DtInicio.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format$(CDate(txt_DtFim.Text), "yyyy-MM-dd") & "', 102))"
            End If

            'ITENS
            Dim Thefilter_Itens As String = "(CD_CARGA > 0)"
            ' The value range is used only when the final value is above zero. CDbl gives a
            ' culture-formatted number, and the comma is swapped for a dot for SQL, e.g. 1500,5
            ' becomes 1500.5.
            If CDbl(txt_VlFinal.Text) > 0 Then
                Thefilter_Itens = Thefilter_Itens & " AND (VL_TOTAL BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"
            End If

            ' Both document numbers must be numeric. They are written with the invariant culture,
            ' so the decimal point is always a dot.
            If Trim(txt_NrDocumento_Final.Text) <> "" AndAlso IsNumeric(txt_NrDocumento_Inicial.Text) AndAlso IsNumeric(txt_NrDocumento_Final.Text) Then
                Thefilter_Itens = Thefilter_Itens & " AND (NR_DOCUMENTO BETWEEN " & CDec(txt_NrDocumento_Inicial.Text).ToString(Globalization.CultureInfo.InvariantCulture) & " AND " & CDec(txt_NrDocumento_Final.Text).ToString(Globalization.CultureInfo.InvariantCulture) & ")"
            End If

            If IsNumeric(txt_Entidade.Text) Then
                Thefilter_Itens = Thefilter_Itens & " AND (CD_CLIENTE = " & txt_Entidade.Text & ")"
            End If

            If IsDate(txt_DtEmissao_Inicial.Text) AndAlso IsDate(txt_DtEmissao_Final.Text) Then
                Thefilter_Itens = Thefilter_Itens & " AND (DT_EMISSAO_NF BETWEEN CONVERT(DATETIME, '" & Format$(CDate(txt_DtEmissao_Inicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format$(CDate(txt_DtEmissao_Final.Text), "yyyy-MM-dd") & "', 102))"
            End If

            ' The date range that filters the header's DT_EMISSAO also restricts the items'
            ' DT_EMISSAO_NF, so a load matches only if both dates fall in that range.
            If IsDate(txt_DtInicio.Text) AndAlso IsDate(txt_DtFim.Text) Then
                Thefilter_Itens = Thefilter_Itens & " AND (DT_EMISSAO_NF BETWEEN CONVERT(DATETIME, '" & Format$(CDate(txt_DtInicio.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format$(CDate(txt_DtFim.Text), "yyyy-MM-dd") & "', 102))"
            End If

            If IsDate(txtDtCarregamentoInicio.Text) AndAlso IsDate(txtDtCarregamentoFinal.Text) Then
                Thefilter_Itens = Thefilter_Itens & " AND (DT_CARREGAMENTO BETWEEN CONVERT(DATETIME, '" & Format$(CDate(txtDtCarregamentoInicio.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format$(CDate(txtDtCarregamentoFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            If IsNumeric(txtSituacao.Text) Then
                Thefilter_Itens = Thefilter_Itens & " AND (CD_STATUS_ORDEM_SERVICO = " & txtSituacao.Text & ")"
            End If


            ' Thefilter_Itens starts as "(CD_CARGA > 0)", so this test holds on every call and the
            ' item views are always queried.
            If Trim(Thefilter_Itens) <> "" Then
                Dim RsCargas As New ADODB.Recordset
                Dim TrsCargas As ADODB.Recordset = RsCargas
                With TrsCargas
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is used so that RecordCount below reports the real row
                    ' count.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' UNION, not UNION ALL, so a load found in several views yields one code.
                    Theselect = "SELECT CD_CARGA FROM DBO.SEL_CARGAS_NF_FATURAMENTO WHERE " & Thefilter_Itens & " UNION " &
                                " SELECT CD_CARGA FROM DBO.SEL_CARGAS_NF_EMITIDAS    WHERE " & Thefilter_Itens & " UNION " &
                                " SELECT CD_CARGA FROM DBO.SEL_CARGAS_PEDIDOS        WHERE " & Thefilter_Itens

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsCargas, Theselect)

                    Theselect = String.Empty
                    Dim ThefilterItens As String = ""
                    If .RecordCount > 0 Then

                        ' Each matching load becomes one "CD_CARGA = n OR " term. DoEvents keeps
                        ' the form responsive while long result sets are walked.
                        Do While Not .EOF
                            frm_Principal.st_Status.Text = "Aguarde... Verificando Cidades da Rota."
                            Application.DoEvents()

                            If Trim(ThefilterItens) = "" Then
                                ThefilterItens = " AND (CD_CARGA = " & .Fields("CD_CARGA").Value & " OR "
                            Else
                                ThefilterItens = ThefilterItens & "CD_CARGA = " & .Fields("CD_CARGA").Value & " OR "
                            End If
                            .MoveNext()

                        Loop

                        ' Drops the trailing "OR " and closes the group. For loads 5 and 9, " AND
                        ' (CD_CARGA = 5 OR CD_CARGA = 9 OR " becomes " AND (CD_CARGA = 5 OR
                        ' CD_CARGA = 9 )".
                        ThefilterItens = Mid(ThefilterItens, 1, Len(ThefilterItens) - 3) & ")"
                        If Trim(ThefilterItens) <> "" Then
                            Thefilter = Thefilter & ThefilterItens
                        End If
                    Else
                        ' With no matching items, every header criterion is replaced by a
                        ' condition on load code 0, the same marker Pesquisar_Itens uses for "no
                        ' load".
                        Thefilter = "(CD_CARGA = 0)"
                    End If
                    .Close()
                End With
                RsCargas = Nothing
                TrsCargas = Nothing
            End If
            Dim dts_Pesquisa As New DataSet
            Dim bs_Pesquisa As New BindingSource

            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            ' X_Pesquisou stays False while the grid is rebound and the items reloaded, and
            ' becomes True only after both finish.
            X_Pesquisou = False

            ' Fills table "SEL_CARGAS" of a fresh DataSet; the BindingSource then points at that
            ' table for both Nav_Bar and the grid.
            Set_Data_Pesquisa(ObterSqlGrid(Thefilter), dts_Pesquisa, "SEL_CARGAS", 0)
            bs_Pesquisa.DataSource = dts_Pesquisa
            bs_Pesquisa.DataMember = dts_Pesquisa.Tables("SEL_CARGAS").TableName

            Nav_Bar.BindingSource = bs_Pesquisa
            dgv_Pesquisa.DataSource = bs_Pesquisa

            ' With rows, the detail grid is not loaded here. With none, Pesquisar_Itens runs so
            ' the detail grid is emptied through its code-0 filter.
            If dgv_Pesquisa.RowCount > 0 Then
                dgv_Pesquisa.Focus()
            Else
                Pesquisar_Itens()
            End If

            X_Pesquisou = True

            Thefilter = String.Empty
            Theselect = String.Empty

            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Wraps the given filter in parentheses as the WHERE clause of the header view, newest
    ''' (highest) load code first. The filter must be a complete boolean expression, because it is
    ''' inserted as is.
    ''' </summary>
    Private Function ObterSqlGrid(Filtro As String) As String
        Dim builder As New StringBuilder
        builder.AppendLine("SELECT CD_CARGA,")
        builder.AppendLine("       CD_ROTA,")
        builder.AppendLine("       DS_ROTA,")
        builder.AppendLine("       DT_EMISSAO,")
        builder.AppendLine("       DS_STATUS,")
        builder.AppendLine("       CD_VEICULO,")
        builder.AppendLine("       CD_RESPONSAVEL,")
        builder.AppendLine("       DS_VEICULO,")
        builder.AppendLine("       DS_RESPONSAVEL,")
        builder.AppendLine("       CD_AJUDANTE_UM,")
        builder.AppendLine("       CD_AJUDANTE_DOIS,")
        builder.AppendLine("       CD_AJUDANTE_TRES, ")
        builder.AppendLine("       CD_CONFERENTE,")
        builder.AppendLine("       DS_AJUDANTE_UM,")
        builder.AppendLine("       DS_AJUDANTE_DOIS,")
        builder.AppendLine("       DS_AJUDANTE_TRES,")
        builder.AppendLine("       DS_CONFERENTE,")
        builder.AppendLine("       CD_STATUS,")
        builder.AppendLine("       VL_CARGA,")
        builder.AppendLine("       DT_CARREGAMENTO,")
        builder.AppendLine("       CD_STATUS_ORDEM_SERVICO,")
        builder.AppendLine("       DS_OBS")
        builder.AppendLine("FROM DBO.SEL_CARGAS")
        builder.AppendLine("WHERE (" & Filtro & ") ORDER BY CD_CARGA DESC")
        Return builder.ToString
    End Function
    ''' <summary>
    ''' Loads the goods of the load in the current header row into dgv_Detalhamento; with no header
    ''' rows it filters on load code 0.
    ''' </summary>
    Private Sub Pesquisar_Itens()
        Try
            Dim The_Filter As String = ""
            Dim TheSelect As String = ""
            Dim dts_Pesquisa As New DataSet
            Dim bs_Pesquisa As New BindingSource
            Dim dta_Pesquisa As OleDbDataAdapter

            If dgv_Pesquisa.RowCount <= 0 Then
                The_Filter = "(CD_CARGA = 0)"

            Else
                ' The load code is read from the current row's CD_CARGA cell, so CurrentRow must
                ' be set whenever the grid has rows.
                The_Filter = "(CD_CARGA = " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_CARGA").Value & ")"

            End If

            ' UNION ALL keeps repeated item rows from the three views. The final ORDER BY sorts
            ' the combined result, and VL_LIQUIDO is each line's total minus its discount.
            TheSelect = "SELECT CD_MATERIAL, " & _
                        "CD_IDENTIFICACAO, " & _
                        "DS_MATERIAL, " & _
                        "NR_QUANTIDADE, " & _
                        "VL_UNITARIO, " & _
                        "VL_TOTAL_ITEM, " & _
                        "VL_DESCONTO_ITEM, " & _
                        "(VL_TOTAL_ITEM - VL_DESCONTO_ITEM) AS VL_LIQUIDO " & _
                        "FROM DBO.SEL_CARGAS_NF_FATURAMENTO_ITENS WHERE (" & The_Filter & ") " & _
                        "UNION ALL " & _
                        "SELECT CD_MATERIAL, " & _
                        "CD_IDENTIFICACAO, " & _
                        "DS_MATERIAL, " & _
                        "NR_QUANTIDADE, " & _
                        "VL_UNITARIO, " & _
                        "VL_TOTAL_ITEM, " & _
                        "VL_DESCONTO_ITEM, " & _
                        "(VL_TOTAL_ITEM - VL_DESCONTO_ITEM) AS VL_LIQUIDO " & _
                        "FROM DBO.SEL_CARGAS_NF_EMITIDAS_ITENS    WHERE (" & The_Filter & ") " & _
                        "UNION ALL " & _
                        "SELECT CD_MATERIAL, " & _
                        "CD_IDENTIFICACAO, " & _
                        "DS_MATERIAL, " & _
                        "NR_QUANTIDADE, " & _
                        "VL_UNITARIO, " & _
                        "VL_TOTAL_ITEM, " & _
                        "VL_DESCONTO_ITEM, " & _
                        "(VL_TOTAL_ITEM - VL_DESCONTO_ITEM) AS VL_LIQUIDO " & _
                        "FROM DBO.SEL_CARGAS_PEDIDOS_ITENS        WHERE (" & The_Filter & ") " & _
                        "ORDER BY CD_MATERIAL"

            st_Pesquisa.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            ' The OleDb adapter builds its own connection from CnBanco's connection string. Fill
            ' opens and closes it, and the rows go into one table whatever view they came from.
            dta_Pesquisa = New OleDbDataAdapter(TheSelect, CnBanco.ConnectionString)
            dta_Pesquisa.Fill(dts_Pesquisa, "SEL_CARGAS_NF_FATURAMENTO_ITENS")

            bs_Pesquisa.DataSource = dts_Pesquisa
            bs_Pesquisa.DataMember = dts_Pesquisa.Tables("SEL_CARGAS_NF_FATURAMENTO_ITENS").TableName

            ' Nav_Bar is rebound here, so after this runs the navigator moves through the items
            ' rather than the loads.
            Nav_Bar.BindingSource = bs_Pesquisa
            dgv_Detalhamento.DataSource = bs_Pesquisa

            The_Filter = String.Empty
            TheSelect = String.Empty

            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the current load in the detail form, then reruns the search so the grid reflects any
    ''' edits.
    ''' </summary>
    Private Sub Selecionar()
        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells.Item("CD_CARGA").Value
            ' The code sets frm_Nome to this form's name plus "_Editar_Carga", and the code of the
            ' current load in Codigo_Pesquisado, before Centra_Detalhamento opens the detail form
            ' with the value 1.
            frm_Nome = Me.Name & "_Editar_Carga"

            Centra_Detalhamento(frm_Montagem_Cargas_Detalhamento, 1)
            Dim Linha_Pesquisada As Long
            ' The row is reselected by position after the refresh, not by load code. An index past
            ' the new row count raises and ends in Trata_Erros.
            Linha_Pesquisada = dgv_Pesquisa.CurrentRow.Index
            Pesquisar()
            dgv_Pesquisa.Rows(Linha_Pesquisada).Selected = True

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Aligns column headers of both grids and turns off column generation, so later rebinding
    ''' keeps the designer's columns.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Pesquisa.Columns.Item("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Columns are looked up by name. A missing name raises, and the remaining alignments
            ' are skipped through the Catch.
            Me.dgv_Pesquisa.AutoGenerateColumns = False
            dgv_Detalhamento.Columns.Item("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns.Item("VL_LIQUIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns.Item("VL_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.Columns.Item("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns.Item("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns.Item("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns.Item("X_ENTREGUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
