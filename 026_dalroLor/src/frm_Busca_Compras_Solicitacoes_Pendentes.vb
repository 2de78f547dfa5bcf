''' <summary>
''' A search form that lists purchase requests with status code 1 in dgv_Pesquisa, narrowed by the
''' user's visibility setting, and shows the items of the highlighted request in dgv_Detalhamento.
''' The request list is queried again on each timer tick and on the refresh button, while selection
''' changes and cell clicks load the items of the current row. Double-click or Enter stores the
''' chosen code in the shared Codigo_Pesquisado, sets frm_Nome, closes frm_Compras_Ordem_Compra and
''' opens frm_Compras_Solicitacao inside frm_Principal. The shared frm_Chamou defaults to frm_Nome
''' when empty and is cleared when this form closes.
''' </summary>
Public Class frm_Busca_Compras_Solicitacoes_Pendentes

    ''' <summary>
    ''' Images are picked by fixed index from the main form's shared image list. If an index is out
    ''' of range, the exception goes to Trata_Erros and the buttons after it get no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Refresh.Image = frm_Principal.img_Menus.Images(83)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Pesquisar()
        Try
            ' With no caller recorded, the current frm_Nome is used, so frm_Chamou is never left
            ' empty while a search runs.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            ' Counts the rows that match the same filter used below and skips the whole reload
            ' when the count equals the rows already shown. For example, with 5 rows in the grid
            ' and a count of 5, nothing is queried. A change that keeps the total the same is
            ' therefore not shown until the count differs.
            If Busca_Count("SEL_COMPRAS_SOLICITACAO", "(CD_SOLICITACAO > 0) AND (CD_STATUS  = 1)" & ValidarConfiguracaoUsuarioComprasVisualizacaoLancamentosOutrosUsuarios()) = dgv_Pesquisa.RowCount Then Exit Sub

            Dim Ds As New DataSet
            Dim Bs As New BindingSource
            Dim Filtro, Comando As String

            Filtro = "(CD_SOLICITACAO > 0) AND (CD_STATUS  = 1)"

            ' The user's visibility setting is appended to the filter here. It is also part of the
            ' condition passed to Busca_Count above.
            Filtro &= ValidarConfiguracaoUsuarioComprasVisualizacaoLancamentosOutrosUsuarios()

            ' Only these six columns are read, sorted by request code in descending order, so the
            ' highest code comes first.
            Comando = "SELECT CD_SOLICITACAO, " & _
                      "CD_FILIAL, " &
                      "CD_STATUS, " &
                      "DT_CADASTRO, DS_OBS, DS_SOLICITANTE " &
                      "FROM DBO.SEL_COMPRAS_SOLICITACAO " & _
                      "WHERE (" & Filtro & ") " & _
                      "ORDER BY CD_SOLICITACAO DESC"


            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            ' The table name passed here must match the one read back on the following lines.
            ' Otherwise Tables returns Nothing and the binding fails into the Catch.
            Call Set_Data_Pesquisa(Comando, Ds, "SEL_COMPRAS_SOLICITACAO", 0)
            Bs.DataSource = Ds
            Bs.DataMember = Ds.Tables("SEL_COMPRAS_SOLICITACAO").TableName
            ' The navigator is shared with Pesquisar_Itens, so it follows whichever grid was bound
            ' last. After a selection change that is usually the item grid.
            Nav_Bar.BindingSource = Bs
            dgv_Pesquisa.DataSource = Bs

            ' Focus moves to the grid only when it has rows, so an empty result leaves focus where
            ' it was.
            If dgv_Pesquisa.RowCount <> 0 Then
                dgv_Pesquisa.Focus()
            End If

            Comando = String.Empty
            Filtro = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The filter takes the first cell of the current row as the request code, so a current row
    ''' must exist. SelectionChanged checks for this before calling.
    ''' </summary>
    Private Sub Pesquisar_Itens()
        Try
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            Dim Ds As New DataSet
            Dim Bs As New BindingSource
            Dim Filtro, Comando As String

            '### WHERE DA CONSULTA ###

            Filtro = "(CD_SOLICITACAO = " & CLng(dgv_Pesquisa.CurrentRow.Cells(0).Value) & ")"
            Comando = "SELECT * FROM DBO.SEL_COMPRAS_SOLICITACAO_ITENS WHERE (" & Filtro & ") ORDER BY CD_SOLICITACAO"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            ' Lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()
            Call Set_Data_Pesquisa(Comando, Ds, "SEL_COMPRAS_SOLICITACAO_ITENS", 0)
            Bs.DataSource = Ds
            Bs.DataMember = Ds.Tables("SEL_COMPRAS_SOLICITACAO_ITENS").TableName
            Nav_Bar.BindingSource = Bs
            dgv_Detalhamento.DataSource = Bs
            Comando = String.Empty
            Filtro = String.Empty


            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Multi_Selecao()
        Try

            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Selecionando Dados."

            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Selecionando Dados."

            Select Case frm_Chamou
                Case "frm_Rel_Materiais"
            End Select

            Close()


        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shared state is prepared first: the order form is closed, the chosen code and the
    ''' "CHAMOU_CADASTRO" marker are stored, and only then is frm_Compras_Solicitacao opened. The
    ''' values are therefore already set when that form is shown. An empty grid returns before any
    ''' of this happens.
    ''' </summary>
    Private Sub Selecionar()
        Try

            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Selecionando Dados."


            frm_Compras_Ordem_Compra.Close()

            'Preenchendo uma variável global com o nome do formulário que chamou.
            Codigo_Pesquisado = CLng(dgv_Pesquisa.CurrentRow.Cells(0).Value)
            frm_Nome = "CHAMOU_CADASTRO"

            Call CentraMDIFilho(frm_Principal, frm_Compras_Solicitacao, 0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Relies on the designer columns: indexes 0–2 of the request grid, indexes 0–3 of the item
    ''' grid and a column named DT_ENVIO. With AutoGenerateColumns off, binding fills only the
    ''' designed columns and adds no new ones.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            dgv_Pesquisa.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns.Item(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns.Item(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.AutoGenerateColumns = False

            dgv_Detalhamento.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns.Item(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns.Item(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns.Item(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("DT_ENVIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Clearing frm_Chamou means the next search form falls back to its own frm_Nome instead of a
    ''' stale caller.
    ''' </summary>
    Private Sub frm_Busca_Compras_Solicitacoes_Pendentes_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            frm_Chamou = String.Empty
            Call Me.Dispose()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter (13) is marked handled so it has no further effect here, and Escape (27) closes the
    ''' form.
    ''' </summary>
    Private Sub frm_Busca_Compras_Solicitacoes_Pendentes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try
            Select Case Asc(e.KeyChar)
                Case 13
                    e.Handled = True

                Case 27
                    Call Me.Close()
            End Select

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub

    Private Sub grd_Pesquisa_GotFocus(sender As Object, e As EventArgs)
        Try
            frm_Principal.st_Status.Text = "Relação de Registros(s) Pesquisado(s)."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Headers are aligned at load, before any data is bound.
    ''' </summary>
    Private Sub frm_Busca_Compras_Solicitacoes_Pendentes_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try
            Call Alinha_Header()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' No query runs here. In this class, Pesquisar is called only from the timer tick and the
    ''' refresh button.
    ''' </summary>
    Private Sub frm_Busca_Compras_Solicitacoes_Pendentes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Carrega_Imagens()
            Call Dicas_BarraMenu(Me, Nav_Bar)
            Call Carrega_Configuracoes_Formulario(Me)

            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            Me.WindowState = FormWindowState.Maximized
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            Call Me.Close()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        Call Selecionar()
    End Sub

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        Try

            If e.KeyCode = Keys.Enter Then
                Call Selecionar()
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each tick runs the full search, but the count check at its start usually ends it early when
    ''' nothing changed.
    ''' </summary>
    Private Sub time_Pendencias_Tick(sender As Object, e As EventArgs) Handles time_Pendencias.Tick
        Call Pesquisar()
    End Sub

    ''' <summary>
    ''' Clicking cell content reloads the items for the current row.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellContentClick
        Try
            Call Pesquisar_Itens()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the data source drops RowCount to 0, so the count check in Pesquisar reloads unless
    ''' no rows match. In that case the grid simply stays empty. The loading indicator wraps the
    ''' search.
    ''' </summary>
    Private Sub btn_Refresh_Click(sender As Object, e As EventArgs) Handles btn_Refresh.Click
        Me.dgv_Pesquisa.DataSource = Nothing
        Call Loading_Inicia(False)
        Call Pesquisar()
        Call Loading_Fim(False)
    End Sub

    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
        Try
            ' Rebinding or clearing the grid can raise this event with no current row, and the
            ' item query needs one.
            If IsNothing(dgv_Pesquisa.CurrentRow) Then Exit Sub
            Call Pesquisar_Itens()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
