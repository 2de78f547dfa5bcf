' Event handlers for a material search form. The dgv_Pesquisa grid holds the search results, and
' the tabs below it show details for the current row. A cell click, a key release in the grid, or
' a tab click each read the selected tab's caption and call the loader for that tab. Enter,
' double-click and the multi-select button all go through Selecionar. The stock loaders build a
' WHERE clause from the row's CD_MATERIAL plus the branch filter, refill a DataSet, and bind it
' through a BindingSource to both the tab's grid and the shared Nav_Bar navigator. Errors are
' passed to Trata_Erros along with the handler's name.
Imports System.Linq.Expressions
Imports ADODB
Imports CrystalDecisions.Shared
Imports Microsoft.VisualBasic.Devices
Imports Mivorio.Empresarial.Design.Views
Imports SummaryDataGrid

Partial Public Class frm_PesqMateriais
    Inherits Form


    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Wraps the key name returned by Busca_Descricao_Tecla(Cd_Pesquisar) in braces to make
            ' a SendKeys token, so clicking the button acts like pressing that key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            ' Every handler uses this error pattern: the exception message plus the running
            ' method's name from reflection, sent to Trata_Erros with the form name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click
        Try
            Call Selecionar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellClick
        Try

            ' Reset before the empty-grid check, so even a click on an empty grid leaves
            ' Codigo_Pesquisado at zero.
            Codigo_Pesquisado = 0

            ' With no rows there is no CurrentRow to read CD_MATERIAL from, so nothing is loaded.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            ' Dispatch matches the literal tab caption text. If a tab is renamed in the designer,
            ' its case no longer matches and the click loads nothing, without any error.
            Dim abaSelecionada = tab_Principal.SelectedTab.Text
            Select Case abaSelecionada
                Case "Estoque por Filial"
                    ' The stock-by-branch tab only loads when X_Exibir_Estoque is true. Otherwise
                    ' the handler leaves and the tab keeps its old contents.
                    If Not X_Exibir_Estoque Then Exit Sub
                    Call Get_Estoque()
                Case "Tabela de Preço" : Call Get_Tabela_Preco()
                Case "Séries" : Call Get_Estoque_Series()
                Case "Lotes" : Call Get_Estoque_Lotes()
                Case "Almoxarifado" : Call Get_Estoque_Almoxarifado()
                Case "Valor Venda/Indíce Fr. Pagto." : Call Get_Valor_Indice_Forma_Pagamento()
                Case "Agregados" : Call Get_Estoque_Agregados()
                Case "Similares" : Call Get_Estoque_Generico()
                Case "Imagem/Foto" : Call Get_Imagem_Foto()
                Case "Código de Identificação"
                    ' The shared navigator is pointed at this tab's binding source before loading,
                    ' so Nav_Bar pages through the identification codes.
                    Nav_Bar.BindingSource = Bs_Codigo_Identificacao
                    Call Get_Estoque_Codigo_Identificacao()
                Case "Código Fornecedor"
                    Nav_Bar.BindingSource = Bs_Codigo_Fornecedor
                    Call Get_Codigo_Fornecedor()

                Case "Caracteristicas"
                    ' These two tabs take their data straight from _estoqueRepositorio and bind it
                    ' to the grid, leaving Nav_Bar unchanged.
                    dgvCaracteristicas.DataSource = _estoqueRepositorio.BuscarProdutosCaracteristicas(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value)
                Case "Localização de Estoque"
                    dgvEstoque.DataSource = _estoqueRepositorio.BuscarLocalizacaoEstoqueFilial(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value)

            End Select


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Empty, so a selection change alone loads nothing. Details follow the row through CellClick,
    ''' KeyUp and the tab click instead.
    ''' </summary>
    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged

    End Sub

    Private Sub dgv_Pesquisa_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Pesquisa.CellFormatting

        Try

            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            ' When a row's X_ATIVO_EXTENSO value reads "Não", the whole row gets a MistyRose
            ' background, not just that cell.
            If dgv_Pesquisa.Columns(e.ColumnIndex).Name = "X_ATIVO_EXTENSO" Then
                If (Not e.Value Is Nothing) AndAlso e.Value.ToString = "Não" Then
                    dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.MistyRose
                End If
            End If

            If dgv_Pesquisa.Columns(e.ColumnIndex).Name = "NR_ESTOQUE_LIBERADO" Then
                If Not e.Value Is Nothing Then
                    ' The released stock is shown with two decimals in the current culture, for
                    ' example 12.5 becomes "12.50". FormattingApplied tells the grid to use this
                    ' text as it is.
                    e.Value = FormatNumber(CDbl(e.Value), 2)
                    e.FormattingApplied = True
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        ' Pauses the UI thread for 200 ms before selecting, during which the form does not
        ' respond.
        Threading.Thread.Sleep(200)
        Call Selecionar()
    End Sub

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        Try
            ' Enter selects the current row, just as a double-click does.
            If e.KeyCode = Keys.Enter Then
                Call Selecionar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            ' Passes the table name and the search view name to Informacao_Tabelas.
            Call Informacao_Tabelas(Me, "TBL_MATERIAIS", "SEL_MATERIAIS_PESQUISA")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    'Essa carga serve par ao caso do mouse ou navegação pela setas do teclado
    Private Sub tab_Principal_Click(sender As Object, e As EventArgs) Handles tab_Principal.Click
        ' Same dispatch as CellClick, but this one also records the active tab's grid in
        ' GridSelecionada. The image, characteristics and stock-location tabs leave
        ' GridSelecionada at its previous value. Unlike CellClick, Codigo_Pesquisado is not reset
        ' here.
        Try

            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            Dim abaSelecionada = tab_Principal.SelectedTab.Text
            Select Case abaSelecionada
                Case "Estoque por Filial"
                    If Not X_Exibir_Estoque Then Exit Sub
                    Call Get_Estoque()
                    GridSelecionada = dgv_Estoque
                Case "Tabela de Preço"
                    Call Get_Tabela_Preco()
                    GridSelecionada = dgv_Tabela_Preco
                Case "Séries"
                    Call Get_Estoque_Series()
                    GridSelecionada = dgv_Series
                Case "Lotes"
                    Call Get_Estoque_Lotes()
                    GridSelecionada = dgv_Lotes
                Case "Almoxarifado"
                    Call Get_Estoque_Almoxarifado()
                    GridSelecionada = dgv_Almoxarifado
                Case "Valor Venda/Indíce Fr. Pagto."
                    Call Get_Valor_Indice_Forma_Pagamento()
                    GridSelecionada = dgv_VlVenda_Indice_Pagamento
                Case "Agregados"
                    Call Get_Estoque_Agregados()
                    GridSelecionada = dgv_Agregados
                Case "Similares"
                    Call Get_Estoque_Generico()
                    GridSelecionada = dgv_Genericos
                Case "Imagem/Foto" : Call Get_Imagem_Foto()
                Case "Código de Identificação"
                    Nav_Bar.BindingSource = Bs_Codigo_Identificacao
                    Call Get_Estoque_Codigo_Identificacao()
                    GridSelecionada = dgv_Codigos_Identificacao
                Case "Código Fornecedor"
                    Nav_Bar.BindingSource = Bs_Codigo_Fornecedor
                    Call Get_Codigo_Fornecedor()
                    GridSelecionada = dgv_Codigo_Fornecedor

                Case "Caracteristicas"
                    dgvCaracteristicas.DataSource = _estoqueRepositorio.BuscarProdutosCaracteristicas(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value)
                Case "Localização de Estoque"
                    dgvEstoque.DataSource = _estoqueRepositorio.BuscarLocalizacaoEstoqueFilial(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value)

            End Select


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Serie_GotFocus(sender As Object, e As EventArgs) Handles txt_Serie.GotFocus
        ' ComFocus receives the hint text "Número de Série." with 0, and SemFocus below receives
        ' 1.
        Call ComFocus(Me, txt_Serie, "Número de Série.", 0)
    End Sub

    Private Sub txt_Serie_LostFocus(sender As Object, e As EventArgs) Handles txt_Serie.LostFocus
        Call SemFocus(Me, txt_Serie, 1)
    End Sub

    Private Sub txt_Serie_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Serie.KeyPress
        ' Each typed character is replaced by whatever Letras returns for it, with False as the
        ' second argument.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Serie_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Serie.KeyDown
        ' Enter reruns the series lookup without leaving the field.
        If e.KeyCode = Keys.Enter Then
            Call Get_Estoque_Series()
        End If
    End Sub

    ''' <summary>
    ''' Because a DataError handler exists, the grid does not show its default data-error dialog.
    ''' Conversion errors in dgv_Pesquisa are dropped silently.
    ''' </summary>
    Private Sub dgv_Pesquisa_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgv_Pesquisa.DataError

    End Sub


    Private Sub dgv_Pesquisa_KeyUp(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyUp

        Try

            ' Mirrors CellClick so that moving between rows with the arrow keys reloads the open
            ' tab for the new row. It runs on every key release, including the Enter that just
            ' triggered Selecionar.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            Dim abaSelecionada = tab_Principal.SelectedTab.Text
            Select Case abaSelecionada
                Case "Estoque por Filial"
                    If Not X_Exibir_Estoque Then Exit Sub
                    Call Get_Estoque()
                Case "Tabela de Preço" : Call Get_Tabela_Preco()
                Case "Séries" : Call Get_Estoque_Series()
                Case "Lotes" : Call Get_Estoque_Lotes()
                Case "Almoxarifado" : Call Get_Estoque_Almoxarifado()
                Case "Valor Venda/Indíce Fr. Pagto." : Call Get_Valor_Indice_Forma_Pagamento()
                Case "Agregados" : Call Get_Estoque_Agregados()
                Case "Similares" : Call Get_Estoque_Generico()
                Case "Imagem/Foto" : Call Get_Imagem_Foto()
                Case "Código de Identificação"
                    Nav_Bar.BindingSource = Bs_Codigo_Identificacao
                    Call Get_Estoque_Codigo_Identificacao()
                Case "Código Fornecedor"
                    Nav_Bar.BindingSource = Bs_Codigo_Fornecedor
                    Call Get_Codigo_Fornecedor()

                Case "Caracteristicas"
                    dgvCaracteristicas.DataSource = _estoqueRepositorio.BuscarProdutosCaracteristicas(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value)
                Case "Localização de Estoque"
                    dgvEstoque.DataSource = _estoqueRepositorio.BuscarLocalizacaoEstoqueFilial(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value)

            End Select


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub


    Private Sub dgv_Estoque_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Estoque.CellFormatting
        ' Sets a stock-level icon. If NR_ESTOQUE is above zero and above _NR_ESTOQUE_MINIMO_GERAL,
        ' the icon is green. If it is above zero but at or below the minimum, it is yellow. Zero
        ' or negative gives red. For example, stock 5 with minimum 10 is yellow, stock 12 is
        ' green, and stock 0 is red. Both cells must convert with CDbl.
        If dgv_Estoque.Columns(e.ColumnIndex).Name = "DS_IMAGEM_ESTOQUE" Then
            If CDbl(dgv_Estoque.Rows(e.RowIndex).Cells("NR_ESTOQUE").Value) > 0 Then
                If CDbl(dgv_Estoque.Rows(e.RowIndex).Cells("NR_ESTOQUE").Value) > CDbl(dgv_Estoque.Rows(e.RowIndex).Cells("_NR_ESTOQUE_MINIMO_GERAL").Value) Then
                    dgv_Estoque.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE").Value = img_Estoque_Green
                Else
                    dgv_Estoque.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE").Value = img_Estoque_Yellow
                End If
            Else
                dgv_Estoque.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE").Value = img_Estoque_Red
            End If
        End If
    End Sub

    Private Sub dgv_Estoque_Totais_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Estoque_Totais.CellFormatting
        Try
            If dgv_Estoque_Totais.Columns(e.ColumnIndex).Name = "DS_IMAGEM_ESTOQUE_TOTAL" Then
                ' Totals use only two states: a total above zero is green and anything else is
                ' red. Any exception here is caught and ignored.
                If CDbl(dgv_Estoque_Totais.Rows(e.RowIndex).Cells("NR_ESTOQUE_TOTAL").Value) > 0 Then
                    dgv_Estoque_Totais.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE_TOTAL").Value = img_Estoque_Green
                Else
                    dgv_Estoque_Totais.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE_TOTAL").Value = img_Estoque_Red
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btn_Pesquisar_Promocao_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar_Promocao.Click
        ' Both search buttons share Pesquisar: this one passes True and the normal button passes
        ' False.
        Pesquisar(True)
    End Sub

    Private Sub btn_Pesquisar_Normal_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar_Normal.Click
        Pesquisar(False)
    End Sub

    Private Sub Get_Estoque_Agregados()
        Try

            ' Without a current row there is no material to look up.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            ' DoEvents lets the status bar repaint the wait message before the query blocks the UI
            ' thread.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendas do Material."
            Application.DoEvents()

            Dim ST_SELECT As String
            Dim ST_WHERE As String
            Dim ST_Cd_Fornecedor As String

            ' CLng forces CD_MATERIAL to a whole number before it is concatenated into the SQL.
            ' For example, material 123 gives "(CD_MATERIAL = 123)", followed by whatever text
            ' ObterFiltroFilial returns for the CD_FILIAL column.
            ST_WHERE = "(CD_MATERIAL = " & CLng(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value) & ")"
            ST_WHERE = ST_WHERE & ObterFiltroFilial("CD_FILIAL")

            ' The whole filter is wrapped in one more pair of parentheses, so any OR inside the
            ' branch filter cannot widen the material match.
            ST_SELECT = "SELECT * FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX_AGREGADO WHERE (" & ST_WHERE & ")"

            Call Loading_Inicia(False)

            ' Clearing first keeps the previous material's rows from mixing with the new result
            ' when Set_Data_Pesquisa fills the same DataSet.
            Ds_Estoque_Agregado.Clear()
            Call Set_Data_Pesquisa(ST_SELECT, Ds_Estoque_Agregado, "SEL_CONSULTA_ESTOQUE_KARDEX_AGREGADO", 0)

            ' DataMember takes the name of the first table, so the fill must have created at least
            ' one table before this line runs.
            Bs_Estoque_Agregado.DataSource = Ds_Estoque_Agregado
            Bs_Estoque_Agregado.DataMember = Ds_Estoque_Agregado.Tables(0).TableName
            ' Nav_Bar is switched to the aggregates source, and the navigator then pages this grid
            ' until another loader rebinds it.
            Nav_Bar.BindingSource = Bs_Estoque_Agregado
            dgv_Agregados.DataSource = Bs_Estoque_Agregado

            Call Loading_Fim(False)

            ST_Cd_Fornecedor = ""

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as Get_Estoque_Agregados, but it reads the SEL_CONSULTA_ESTOQUE_KARDEX_GENERICO
    ''' view and fills the Similares tab.
    ''' </summary>
    Private Sub Get_Estoque_Generico()
        Try

            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendas do Material."
            Application.DoEvents()

            Dim ST_SELECT As String
            Dim ST_WHERE As String
            Dim ST_Cd_Fornecedor As String

            ' The material code and branch filter are built the same way as for aggregates, so a
            ' change to one filter usually needs the same change in the other.
            ST_WHERE = "(CD_MATERIAL = " & CLng(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value) & ")"
            ST_WHERE = ST_WHERE & ObterFiltroFilial("CD_FILIAL")

            ST_SELECT = "SELECT * FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX_GENERICO WHERE (" & ST_WHERE & ")"

            Call Loading_Inicia(False)

            ' Clearing before the fill keeps rows from a previously selected material out of the
            ' similar-items grid.
            Ds_Estoque_Generico.Clear()
            Call Set_Data_Pesquisa(ST_SELECT, Ds_Estoque_Generico, "SEL_CONSULTA_ESTOQUE_KARDEX_GENERICO", 0)

            Bs_Estoque_Generico.DataSource = Ds_Estoque_Generico
            Bs_Estoque_Generico.DataMember = Ds_Estoque_Generico.Tables(0).TableName
            ' The navigator now tracks the similar-items source, replacing whatever tab it was
            ' bound to before.
            Nav_Bar.BindingSource = Bs_Estoque_Generico
            dgv_Genericos.DataSource = Bs_Estoque_Generico

            Call Loading_Fim(False)

            ST_Cd_Fornecedor = ""

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
