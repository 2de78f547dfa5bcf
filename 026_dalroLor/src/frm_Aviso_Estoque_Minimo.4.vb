' Finds products whose stock is at or below their minimum and shows them in two grids: one against
' the product minimum (dgv_Pesquisa) and one against the per-filial minimum
' (dgv_Pesquisa_Minimo_Filial). Pesquisar builds one WHERE clause from the filial, text and field
' filters, runs it against SEL_CONSULTA_ESTOQUE_KARDEX, then rewrites it for
' SEL_CONSULTA_ESTOQUE_KARDEX_MINIMO_FILIAL. Load reads the user's refresh interval and starts
' time_Pendencias, and Shown sets the current filial and runs the first search. After that, the
' timer, the refresh button, Enter in txt_Texto and changes of cmb_Metodo all call Pesquisar
' again. The frm_Chamou field is filled by Shown and Pesquisar when empty and cleared on close.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Ninject

Partial Public Class frm_Aviso_Estoque_Minimo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds both grids from the database unless the below-minimum row counts are unchanged. Any
    ''' exception, including a failed number parse in the filters, ends in the Catch and is reported
    ''' through Trata_Erros together with the method name.
    ''' </summary>
    Private Sub Pesquisar()
        Try

            Dim Str_Where As String = String.Empty
            Dim Str_Sql As String = String.Empty

            Dim Ds_Dados As New DataSet()
            Dim Ds_Filial As New DataSet()

            If frm_Chamou = "" Then frm_Chamou = frm_Nome

            frm_Principal.st_Status.Text = "Aguarde... Quantidade Produto Estoque Mínimo."
            Application.DoEvents()
            Dim Qtd As Long = 0
            ' The visibility of the NR_ESTOQUE column picks the quantity compared with the
            ' minimum: physical stock when it is shown, otherwise NR_ESTOQUE_DISPONIVEL. The same
            ' switch is repeated for the filial count and for the WHERE clause, so the counts and
            ' the grids use the same measure.
            If dgv_Pesquisa.Columns("NR_ESTOQUE").Visible = True Then
                Qtd = Busca_Count("SEL_CONSULTA_ESTOQUE_KARDEX", "(NR_ESTOQUE <= NR_ESTOQUE_MINIMO) AND (NR_ESTOQUE_MINIMO > 0) AND (X_ATIVO = 1)")
            Else
                Qtd = Busca_Count("SEL_CONSULTA_ESTOQUE_KARDEX", "(NR_ESTOQUE_DISPONIVEL <= NR_ESTOQUE_MINIMO) AND (NR_ESTOQUE_MINIMO > 0) AND (X_ATIVO = 1)")
            End If

            frm_Principal.st_Status.Text = "Aguarde... Quantidade Produto Estoque Mínimo - Filial."
            Application.DoEvents()
            Dim QtdFilial As Long = 0
            If dgv_Pesquisa.Columns("NR_ESTOQUE").Visible = True Then
                QtdFilial = Busca_Count("SEL_CONSULTA_ESTOQUE_KARDEX_MINIMO_FILIAL", "(NR_ESTOQUE <= NR_ESTOQUE_MINIMO_FILIAL) AND (NR_ESTOQUE_MINIMO_FILIAL > 0) AND (X_ATIVO = 1)")
            Else
                QtdFilial = Busca_Count("SEL_CONSULTA_ESTOQUE_KARDEX_MINIMO_FILIAL", "(NR_ESTOQUE_DISPONIVEL <= NR_ESTOQUE_MINIMO_FILIAL) AND (NR_ESTOQUE_MINIMO_FILIAL > 0) AND (X_ATIVO = 1)")
            End If

            ' Quick change check: if the two counts added together equal the rows already in
            ' dgv_Pesquisa, nothing is re-queried. For example, 12 product rows plus 3 filial rows
            ' against 15 grid rows exits here. These counts ignore the text and filial filters
            ' below.
            If (Qtd + QtdFilial) = dgv_Pesquisa.RowCount Then Exit Sub

            If dgv_Pesquisa.Columns("NR_ESTOQUE").Visible = True Then
                Str_Where = "(NR_ESTOQUE <= NR_ESTOQUE_MINIMO) AND (NR_ESTOQUE_MINIMO > 0) AND (X_ATIVA = 1)"
            Else
                Str_Where = "(NR_ESTOQUE_DISPONIVEL <= NR_ESTOQUE_MINIMO) AND (NR_ESTOQUE_MINIMO > 0) AND (X_ATIVA = 1)"
            End If

            ' With several filials typed as "1;4", Lista_Filiais_Sql returns "1 OR CD_FILIAL = 4",
            ' which gives "(CD_FILIAL = 1 OR CD_FILIAL = 4)" inside the parentheses.
            If Trim(txt_Filial.Text) <> "" Then
                Str_Where += " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                Str_Where += " AND (CD_FILIAL = " & Lista_Filiais_Sql(txt_Filial.Text) & ")"
            End If

            If Trim(txt_Texto.Text) <> "" Then
                ' Single quotes are doubled so that the typed text stays inside the SQL string
                ' literals built below.
                Dim Str_Texto As String = Replace(txt_Texto.Text, "'", "''")
                Select Case cmb_Campos.SelectedIndex
                    Case 0
                        ' Field 0 is the product code: it is matched exactly, and Long.Parse
                        ' throws on non-numeric text, which goes to the Catch.
                        Str_Where += " AND (CD_MATERIAL =" & Long.Parse(Str_Texto).ToString() & ")"
                    Case 1
                        ' cmb_Metodo index 0 means "starts with" (pattern 'text%'); any other
                        ' index means "contains" (pattern '%text%'). The same rule applies to
                        ' every text field from case 1 to case 10.
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Str_Where += " AND (DS_MATERIAL Like '" & Str_Texto & "%')"
                        Else
                            Str_Where += " AND (DS_MATERIAL Like '%" & Str_Texto & "%')"
                        End If
                    Case 2
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Str_Where += " AND (DS_MATERIAL_NF Like '" & Str_Texto & "%')"
                        Else
                            Str_Where += " AND (DS_MATERIAL_NF Like '%" & Str_Texto & "%')"
                        End If
                    Case 3
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Str_Where += " AND (CD_CODBARRA Like '" & Str_Texto & "%')"
                        Else
                            Str_Where += " AND (CD_CODBARRA Like '%" & Str_Texto & "%')"
                        End If
                    Case 4
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Str_Where += " AND (CD_IDENTIFICACAO Like '" & Str_Texto & "%')"
                        Else
                            Str_Where += " AND (CD_IDENTIFICACAO Like '%" & Str_Texto & "%')"
                        End If
                    Case 5
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Str_Where += " AND (DS_SUBGRUPO Like '" & Str_Texto & "%')"
                        Else
                            Str_Where += " AND (DS_SUBGRUPO Like '%" & Str_Texto & "%')"
                        End If
                    Case 6
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Str_Where += " AND (DS_MARCA Like '" & Str_Texto & "%')"
                        Else
                            Str_Where += " AND (DS_MARCA Like '%" & Str_Texto & "%')"
                        End If
                    Case 7
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Str_Where += " AND (DS_OBS Like '" & Str_Texto & "%')"
                        Else
                            Str_Where += " AND (DS_OBS Like '%" & Str_Texto & "%')"
                        End If
                    Case 8
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Str_Where += " AND (CD_INTELIGENTE Like '" & Str_Texto & "%')"
                        Else
                            Str_Where += " AND (CD_INTELIGENTE Like '%" & Str_Texto & "%')"
                        End If
                    Case 9
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Str_Where += " AND (DS_GRUPO Like '" & Str_Texto & "%')"
                        Else
                            Str_Where += " AND (DS_GRUPO Like '%" & Str_Texto & "%')"
                        End If
                    Case 10
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Str_Where += " AND (DS_FORNECEDOR Like '" & Str_Texto & "%')"
                        Else
                            Str_Where += " AND (DS_FORNECEDOR Like '%" & Str_Texto & "%')"
                        End If

                End Select
            End If
            ' CD_FILIAL_MATERIAL holds a semicolon-separated list of filials; a null or empty
            ' value means the product is visible in every filial. The spaces are removed and the
            ' list is wrapped in ';', so "1; 13" becomes ";1;13;". That matches '%;13;%' for
            ' filial 13, but not '%;3;%' for filial 3.
            Str_Where += String.Format(" AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;{0};%')", Variaveis.Codigo_Filial)

            Str_Sql = "Select CD_FILIAL, DS_FILIAL, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, CD_FORNECEDOR, NR_ESTOQUE_DISPONIVEL, NR_ESTOQUE, NR_ESTOQUE_MINIMO, VL_VENDA, NR_QUANTIDADE_ORDEM_COMPRA, NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO, NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO, NR_QUANTIDADE_PEDIDOS, NR_QUANTIDADE_ORCAMENTO, NR_QUANTIDADE_ORDEM_SERVICO FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX WHERE (" & Str_Where & ") ORDER BY DS_MATERIAL, NR_ESTOQUE_DISPONIVEL"

            st_Pesquisa.Text = "Aguarde... Pesquisando Estoque."
            Application.DoEvents()

            ' Loads the product-minimum result into Ds_Dados under the view name; the table is
            ' then bound through Bs_Pesquisa.
            Set_Data_Pesquisa(Str_Sql, Ds_Dados, "SEL_CONSULTA_ESTOQUE_KARDEX", 0)

            Bs_Pesquisa.DataSource = Ds_Dados
            Bs_Pesquisa.DataMember = Ds_Dados.Tables("SEL_CONSULTA_ESTOQUE_KARDEX").TableName
            dgv_Pesquisa.DataSource = Bs_Pesquisa

            'Pesquisando Estoque Mínimo por Filial
            Str_Where = Replace(Str_Where, "NR_ESTOQUE_MINIMO", "NR_ESTOQUE_MINIMO_FILIAL")

            ' The date range applies only to the per-filial query, and only when both boxes hold
            ' valid dates. The dates are sent as yyyy-MM-dd with CONVERT style 102.
            If IsDate(txt_DtInicio.Text) And IsDate(txt_DtFim.Text) Then
                Str_Where += " And (DT_INICIO >= CONVERT(DATETIME, '" + Format(CDate(txt_DtInicio.Text), "yyyy-MM-dd") + "', 102) AND DT_FIM <= CONVERT(DATETIME, '" + Format(CDate(txt_DtFim.Text), "yyyy-MM-dd") + "', 102))"
            End If

            Str_Sql = "SELECT CD_FILIAL, DS_FILIAL, CD_MATERIAL, " &
            "DS_MATERIAL, DS_UNIDADE, CD_FORNECEDOR, DT_INICIO, " &
            "DT_FIM, NR_CPFCNPJ_FILIAL, NR_INDICE_FILIAL, NR_ESTOQUE, NR_ESTOQUE_DISPONIVEL, NR_ESTOQUE_MINIMO_FILIAL, " &
            "VL_VENDA, NR_QUANTIDADE_ORDEM_COMPRA, NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO, NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO, " &
            "NR_QUANTIDADE_PEDIDOS, NR_QUANTIDADE_ORCAMENTO, NR_QUANTIDADE_ORDEM_SERVICO " &
            "FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX_MINIMO_FILIAL WHERE (" & Str_Where & ") ORDER BY DS_MATERIAL, NR_ESTOQUE_DISPONIVEL"

            st_Pesquisa.Text = "Aguarde... Pesquisando Estoque Mínimo."
            Application.DoEvents()

            ' This query runs through an OleDbDataAdapter built on CnBanco's connection string,
            ' not through Set_Data_Pesquisa. The result is bound to Bs_Pesquisa_Filial.
            Dim DataAdapter As New OleDb.OleDbDataAdapter(Str_Sql, CnBanco.ConnectionString)

            DataAdapter.Fill(Ds_Filial, "SEL_CONSULTA_ESTOQUE_KARDEX_MINIMO_FILIAL")

            Bs_Pesquisa_Filial.DataSource = Ds_Filial
            Bs_Pesquisa_Filial.DataMember = Ds_Filial.Tables("SEL_CONSULTA_ESTOQUE_KARDEX_MINIMO_FILIAL").TableName
            dgv_Pesquisa_Minimo_Filial.DataSource = Bs_Pesquisa_Filial
            Application.DoEvents()

            Dim I As Integer = 0
            Dim Nr_Indice_Filial As Long = 1

            ' Orders the per-filial grid: rows of the current filial get index -2, rows whose
            ' NR_CPFCNPJ_FILIAL contains "/0001" get -1, and all other rows are numbered 1, 2, 3
            ' in grid order. For example, rows [other with /0001, current, other, other] get -1,
            ' -2, 1, 2, and after sorting the current filial comes first. RemoveSort keeps the row
            ' order fixed while the indexes are written.
            If dgv_Pesquisa_Minimo_Filial.RowCount > 1 Then
                Bs_Pesquisa_Filial.RemoveSort()
                For I = 0 To dgv_Pesquisa_Minimo_Filial.RowCount - 1
                    If dgv_Pesquisa_Minimo_Filial.Rows(I).Cells("CD_FILIAL_POR_FILIAL").Value <> Codigo_Filial Then
                        If dgv_Pesquisa_Minimo_Filial.Rows(I).Cells("NR_CPFCNPJ_FILIAL").Value.ToString.IndexOf("/0001") >= 0 Then
                            dgv_Pesquisa_Minimo_Filial.Rows(I).Cells("NR_INDICE_FILIAL").Value = -1
                        Else
                            dgv_Pesquisa_Minimo_Filial.Rows(I).Cells("NR_INDICE_FILIAL").Value = Nr_Indice_Filial

                            Nr_Indice_Filial += 1
                        End If
                    Else
                        dgv_Pesquisa_Minimo_Filial.Rows(I).Cells("NR_INDICE_FILIAL").Value = -2
                    End If

                Next
                ' Sorting on the computed NR_INDICE_FILIAL replaces the SQL ORDER BY for this
                ' grid.
                Bs_Pesquisa_Filial.Sort = "NR_INDICE_FILIAL ASC"
            End If

            Str_Where = String.Empty
            Str_Sql = String.Empty
            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the header alignment of both grids: codes and units centred, descriptions left,
    ''' quantities right, dates centred. Load calls it before the first Pesquisar.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            'Estoque Mínimo por Produto
            dgv_Pesquisa.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa.Columns("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_ESTOQUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_ESTOQUE_DISPONIVEL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_ESTOQUE_MINIMO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_QUANTIDADE_ORDEM_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_QUANTIDADE_PEDIDOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_QUANTIDADE_ORCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_QUANTIDADE_ORDEM_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            'Estoque mínimo por Filial: Header Estoque Mínimo Por Filial
            dgv_Pesquisa_Minimo_Filial.Columns("CD_FILIAL_POR_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Minimo_Filial.Columns("DS_FILIAL_POR_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa_Minimo_Filial.Columns("CD_MATERIAL_POR_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Minimo_Filial.Columns("DS_MATERIAL_POR_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa_Minimo_Filial.Columns("DS_UNIDADE_POR_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Minimo_Filial.Columns("NR_ESTOQUE_POR_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Minimo_Filial.Columns("NR_ESTOQUE_MINIMO_POR_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Minimo_Filial.Columns("NR_ESTOQUE_DISPONIVEL_POR_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Minimo_Filial.Columns("NR_QUANTIDADE_ORDEM_COMPRA_POR_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Minimo_Filial.Columns("NR_QUANTIDADE_PEDIDOS_POR_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Minimo_Filial.Columns("NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_POR_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Minimo_Filial.Columns("NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_POR_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Minimo_Filial.Columns("NR_QUANTIDADE_ORCAMENTO_POR_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Minimo_Filial.Columns("NR_QUANTIDADE_ORDEM_SERVICO_POR_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Minimo_Filial.Columns("DT_INICIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Minimo_Filial.Columns("DT_FIM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' With AutoGenerateColumns off, binding a DataSet adds no extra columns, so only the
            ' designer's columns, whose names are used above and in Pesquisar, are shown.
            dgv_Pesquisa.AutoGenerateColumns = False
            dgv_Pesquisa_Minimo_Filial.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Clears frm_Chamou so that the next opening of the form fills it again from frm_Nome.
    ''' </summary>
    Private Sub frm_Aviso_Estoque_Minimo_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            frm_Chamou = String.Empty
            MyBase.Dispose()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Aviso_Estoque_Minimo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter (13) is marked as handled and Esc (27) closes the form. Enter_Tab then
            ' receives every key press, including these.
            Select Case Asc(e.KeyChar)
                Case 13                 'ENTER
                    e.Handled = True
                Case 27 'Fecha o formulário
                    Me.Close()
            End Select

            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Has no Try block, so an error while reading the configuration or setting the timer is not
    ''' routed to Trata_Erros.
    ''' </summary>
    Private Sub frm_Aviso_Estoque_Minimo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Ds_Config_Usuario As New DataSet

        Ds_Config_Usuario = Get_Configuracoes_Usuario()

        ' If the configuration has no table or no row, Nr_Segundos_Pesquisa_Estoque_Minimo keeps
        ' whatever value it already had.
        If Ds_Config_Usuario.Tables.Count > 0 Then
            If Ds_Config_Usuario.Tables(0).Rows.Count > 0 Then
                Nr_Segundos_Pesquisa_Estoque_Minimo = CLng(Ds_Config_Usuario.Tables(0).Rows(0).Item("NR_SEGUNDOS_PESQUISA_ESTOQUE_MINIMO").ToString())
            End If
        End If

        ' The setting is in seconds and the timer uses milliseconds: 30 becomes 30000. CInt throws
        ' OverflowException for values above Int32's range. Zero or a negative value leaves
        ' automatic refresh off.
        If Nr_Segundos_Pesquisa_Estoque_Minimo > 0 Then
            time_Pendencias.Interval = CInt(Nr_Segundos_Pesquisa_Estoque_Minimo * 1000)
            time_Pendencias.Enabled = True
        Else
            time_Pendencias.Enabled = False
        End If

        _contexto = IoC.Kernel.Get(Of BancoContexto)()
        Alinha_Header()

        ' Clears any default selection in both grids so that verificarPreenchimentoGrid does not
        ' see a row as chosen before the user clicks.
        limparSelectDgvPesquisa()
        limparSelectDgvPesquisaMinimoFilial()
    End Sub
    Private Sub frm_Aviso_Estoque_Minimo_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Carrega_Imagens()

            Dicas_BarraMenu(Me, Nav_Bar)

            Carrega_Configuracoes_Formulario(Me)

            If frm_Chamou = "" Then frm_Chamou = frm_Nome

            Me.WindowState = FormWindowState.Maximized
            ' Starts with the logged-in filial in the filter, so the first search is limited to
            ' it.
            txt_Filial.Text = Codigo_Filial
            CarregarDescricaoFilial()
            Pesquisar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The timer is stopped while the search runs. The Application.DoEvents calls inside Pesquisar
    ''' could otherwise let further ticks start overlapping searches.
    ''' </summary>
    Private Sub time_Pendencias_Tick(sender As Object, e As EventArgs) Handles time_Pendencias.Tick
        time_Pendencias.Enabled = False
        Pesquisar()
        time_Pendencias.Enabled = True
    End Sub
    Private Sub btn_Refresh_Click(sender As Object, e As EventArgs) Handles btn_Refresh.Click
        ' Unbinding first makes RowCount zero, so Pesquisar's early exit only skips the query when
        ' both counts are zero.
        dgv_Pesquisa.DataSource = Nothing
        Loading_Inicia(False)
        Pesquisar()
        Loading_Fim(False)
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Relatorio()
    End Sub
    ''' <summary>
    ''' Shows in st_Pesquisa which field the typed text will be compared with. The indexes match the
    ''' cases used in Pesquisar.
    ''' </summary>
    Private Sub txt_Texto_GotFocus(sender As Object, e As EventArgs) Handles txt_Texto.GotFocus
        Try
            ComFocus(Me, txt_Texto, "", 0)
            Select Case cmb_Campos.SelectedIndex
                Case 0
                    st_Pesquisa.Text = "Código do Produto."
                Case 1
                    st_Pesquisa.Text = "Nome do Produto."
                Case 2
                    st_Pesquisa.Text = "Nome do Produto NF."
                Case 3
                    st_Pesquisa.Text = "Código de Barras."
                Case 4
                    st_Pesquisa.Text = "Código de Identificação."
                Case 5
                    st_Pesquisa.Text = "Nome SubGrupo."
                Case 6
                    st_Pesquisa.Text = "Nome da Marca."
                Case 7
                    st_Pesquisa.Text = "Observações do Produto."
                Case 8
                    st_Pesquisa.Text = "Código Inteligente."
                Case 9
                    st_Pesquisa.Text = "Nome do Grupo."
                Case 10
                    st_Pesquisa.Text = "Fornecedor Principal."
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Texto_LostFocus(sender As Object, e As EventArgs) Handles txt_Texto.LostFocus
        SemFocus(Me, txt_Texto, 1)
    End Sub
    Private Sub txt_Texto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Texto.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then Pesquisar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' For the code field (index 0), each key passes through Numeros as a character code; every
    ''' other field uses Letras.
    ''' </summary>
    Private Sub txt_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Texto.KeyPress
        Try
            Select Case cmb_Campos.SelectedIndex
                Case 0
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                Case Else
                    e.KeyChar = Letras(e.KeyChar, False)
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        Try
            ' Changing between "starts with" and "contains" only searches again when there is text
            ' to match.
            If Trim(txt_Texto.Text) <> "" Then Pesquisar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged
        Try
            ' The code field is matched exactly, so the match method does not apply and is
            ' disabled. The text is cleared because text typed for one field may not be valid for
            ' another.
            Select Case cmb_Campos.SelectedIndex
                Case 0
                    cmb_Metodo.Enabled = False
                Case Else
                    cmb_Metodo.Enabled = True
            End Select

            txt_Texto.Text = ""
            txt_Texto.Focus()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Turns "1;4" into "1 OR CD_FILIAL = 4". The caller supplies the surrounding "(CD_FILIAL = "
    ''' and ")". Each part goes through Long.Parse, so an empty segment (such as a trailing ';') or
    ''' a non-numeric one throws FormatException, which ends in Pesquisar's Catch.
    ''' </summary>
    Private Function Lista_Filiais_Sql(ByVal Filiais As String) As String
        Dim Codigos() As String = Filiais.Split(";"c)
        For I As Integer = 0 To Codigos.Length - 1
            Codigos(I) = Long.Parse(Codigos(I)).ToString()
        Next
        Return String.Join(" OR CD_FILIAL = ", Codigos)
    End Function
    ''' <summary>
    ''' Clears the selection of dgv_Pesquisa_Minimo_Filial.
    ''' </summary>
    Private Sub limparSelectDgvPesquisa()
        dgv_Pesquisa_Minimo_Filial.ClearSelection()
    End Sub
    ''' <summary>
    ''' Clears the selection of dgv_Pesquisa; the per-filial grid's click handler uses it so that
    ''' only one grid shows a selection.
    ''' </summary>
    Private Sub limparSelectDgvPesquisaMinimoFilial()
        dgv_Pesquisa.ClearSelection()
    End Sub
    ''' <summary>
    ''' Points the navigation bar at the per-filial binding source, but only when that grid has
    ''' rows.
    ''' </summary>
    Private Sub dgv_Pesquisa_Minimo_Filial_Click(sender As Object, e As EventArgs) Handles dgv_Pesquisa_Minimo_Filial.Click
        limparSelectDgvPesquisaMinimoFilial()

        If dgv_Pesquisa_Minimo_Filial.RowCount > 0 Then Nav_Bar.BindingSource = Bs_Pesquisa_Filial
    End Sub
    ''' <summary>
    ''' Returns the name of the grid whose current row is selected, checking dgv_Pesquisa first;
    ''' returns Nothing when neither has one. It relies on the click handler clearing the other
    ''' grid's selection so that only one grid qualifies.
    ''' </summary>
    Private Function verificarPreenchimentoGrid() As String
        Dim nrLinhasGridEstoqueMinimoProduto As Integer = dgv_Pesquisa.Rows.Count
        Dim nrLinhasGridEstoqueMinimoFilial As Integer = dgv_Pesquisa_Minimo_Filial.Rows.Count

        If (nrLinhasGridEstoqueMinimoProduto > 0) AndAlso (dgv_Pesquisa.CurrentRow.Selected) Then
            Return "dgv_Pesquisa"
        ElseIf (nrLinhasGridEstoqueMinimoFilial > 0) AndAlso (dgv_Pesquisa_Minimo_Filial.CurrentRow.Selected) Then
            Return "dgv_Pesquisa_Minimo_Filial"
        End If
        Return Nothing
    End Function
End Class
