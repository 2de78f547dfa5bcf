''' <summary>
''' Lists the current user's stock-validation rows and, for the selected material, its stock per
''' branch plus a summed totals row. Load aligns headers, sets icons and applies user rights, and
''' then Shown runs Pesquisar to fill the main grid. While the "Estoque por Filial" tab is active,
''' clicking or selecting a row calls Get_Estoque, which fills the branch grid and then calls
''' Get_Estoque_Total for the same material. The two form-level datasets hold only the latest branch
''' and totals results and are replaced on each selection. Which columns show depends on the order
''' and company configuration flags read during Pesquisar.
''' </summary>
Public Class frm_Validacao_Estoque
    ' * * *D A T A S E T * * *
    Dim Ds_Estoque_Filiais As New DataSet
    ''' <summary>
    ''' Holds the one-row sums for the selected material; Get_Estoque_Total replaces it on every
    ''' call and binds it to dgv_Estoque_Totais.
    ''' </summary>
    Dim Ds_Estoque_Filiais_Total As New DataSet
    ' * * >Controles de Habilitacao<
    Private Sub Carrega_Imagens()
        Try ' Carrega Imagens.
            bar_Menu.ImageList = frm_Principal.img_Menus ' Define as Imagens da Toolstrip.

            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7) ' Ajuda.
            btn_Sair.Image = frm_Principal.img_Menus.Images(9) ' Sair.
        Catch ex As Exception
            Trata_Erros(ex.Message() + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub ' * * *Fim Carrega_Imagens* * *
    ''' <summary>
    ''' Fills dgv_Pesquisa from the temporary validation table and then shows or hides columns by
    ''' configuration; the grid's row count afterwards decides between the empty-result message and
    ''' focusing the grid.
    ''' </summary>
    Private Sub Pesquisar()
        ' * * *S T R I N G* * *
        Dim st_Group_Filter As String
        Dim st_Filter As String
        Dim st_Drill As String
        Dim st_Order As String
        ' * * *D A T A S E T * * *
        Dim nD_Grade1 As New DataSet
        ' * * *O B J E T O S* * *
        Dim Bind_Sou_Pesquisa As New BindingSource
        Dim Flag_DsectMaster As String = String.Empty
        Dim X_VALIDA_ESTOQUE_QUANTIDADE_PEDIDO_ANTERIOR As Boolean = False
        Try ' Carrega Dados.
            ' * * Limpa Variaveis
            st_Filter = ""
            ' Keeps only rows with a positive material code that belong to the logged-in user;
            ' Codigo_Usuario is concatenated into the SQL text as it stands.
            st_Group_Filter = "(CD_MATERIAL > 0) AND (CD_USUARIO = " & Codigo_Usuario & ")"

            st_Drill = "SELECT * FROM DBO.TMP_VALIDACAO_ESTOQUE WHERE (" & st_Group_Filter & ") ORDER BY CD_MATERIAL"

            ' * * *Carrega a Consulta.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            ' Lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' The table name passed here must match the one read back on the DataMember line, or
            ' the Tables lookup fails and the Catch handles it.
            Call Set_Data_Pesquisa(st_Drill, nD_Grade1, "TMP_VALIDACAO_ESTOQUE", 0)

            Bind_Sou_Pesquisa.DataSource = nD_Grade1
            Bind_Sou_Pesquisa.DataMember = nD_Grade1.Tables("TMP_VALIDACAO_ESTOQUE").TableName

            dgv_Pesquisa.DataSource = Bind_Sou_Pesquisa

            'Configuracoes de Pedidos
            Dim Ds_Configuracoes As New DataSet


            Ds_Configuracoes = Get_Configuracoes_Pedidos()

            If Ds_Configuracoes.Tables.Count > 0 Then
                If Ds_Configuracoes.Tables(0).Rows.Count > 0 Then
                    ' The setting is turned into text and then implicitly into Boolean, so
                    ' "True"/"False" values convert; with no table or no row the flag stays False
                    ' and the two extra columns are hidden.
                    X_VALIDA_ESTOQUE_QUANTIDADE_PEDIDO_ANTERIOR = Ds_Configuracoes.Tables(0).Rows(0).Item("X_VALIDA_ESTOQUE_QUANTIDADE_PEDIDO_ANTERIOR").ToString
                End If
            End If

            If X_VALIDA_ESTOQUE_QUANTIDADE_PEDIDO_ANTERIOR = True Then
                dgv_Pesquisa.Columns("NR_QUANTIDADE_OUTROS_PEDIDOS").Visible = True
                dgv_Pesquisa.Columns("VL_DIFERENCA").Visible = True
            Else
                dgv_Pesquisa.Columns("NR_QUANTIDADE_OUTROS_PEDIDOS").Visible = False
                dgv_Pesquisa.Columns("VL_DIFERENCA").Visible = False
            End If

            Dim Ds_Configuracoes_Empresa As New DataSet

            Ds_Configuracoes_Empresa = Get_Configuracoes_Empresa()

            If Ds_Configuracoes_Empresa.Tables.Count > 0 Then
                If Ds_Configuracoes_Empresa.Tables(0).Rows.Count > 0 Then
                    ' Company flags only hide columns; when a flag is set the designer's
                    ' visibility is kept. A DBNull flag value fails the conversion and jumps to
                    ' the Catch, skipping the rest.
                    If Not Ds_Configuracoes_Empresa.Tables(0).Rows(0).Item("X_USA_CONTROLE_ALMOXARIFADO") Then
                        dgv_Pesquisa.Columns("CD_ALMOXARIFADO").Visible = False
                        dgv_Pesquisa.Columns("DS_ALMOXARIFADO").Visible = False
                    End If

                    If Not Ds_Configuracoes_Empresa.Tables(0).Rows(0).Item("X_USA_CONTROLE_LOTES") Then
                        dgv_Pesquisa.Columns("CD_LOTE").Visible = False
                        dgv_Pesquisa.Columns("DS_LOTE").Visible = False
                    End If
                End If
            End If


            ' A zero count only informs the user; the code still goes on to Loading_Fim and resets
            ' the status.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." + Chr(13) + _
                       "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            ' Closes the loading indicator opened by Loading_Inicia; an exception raised between
            ' the two calls skips this line.
            Loading_Fim(False)

            st_Filter = String.Empty
            Flag_DsectMaster = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message() + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub  ' * * *Fim Pesquisar* * *
    ''' <summary>
    ''' Lists the stock of the material in the current dgv_Pesquisa row for every branch and ranks
    ''' the rows so the current branch comes first, head-office CNPJs next and then the other
    ''' branches in code order.
    ''' </summary>
    Private Sub Get_Estoque()
        Try ' Carrega Filiais.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque do Material."
            Application.DoEvents()

            Dim Filter As String
            ' * * *S T R I N G* * *
            Dim st_Select As String = String.Empty
            ' * * *I N T E I R O S* * *
            Dim nRows As Integer = 0
            Dim nFilial As Long = 1
            ' * * *O B J E T O S* * *
            Dim Bind_Sou As New BindingSource
            ' * * *O U T R O S* * *
            Filter = ""
            ' CLng fails on an empty or DBNull cell, and that error ends the method in the Catch
            ' before any query runs.
            Filter = "(CD_MATERIAL = " & CLng(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value) & ")"
            ' * * * SELECIONA O CADASTRO
            st_Select = "SELECT * FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX_GRAVAR_ITEM " & _
                         "WHERE (" & Filter & ") " & _
                         "ORDER BY CD_FILIAL"

            ' A fresh DataSet on each call keeps rows from the previous material out of the branch
            ' grid.
            Ds_Estoque_Filiais = New DataSet
            Ds_Estoque_Filiais.Clear()

            Call Set_Data_Pesquisa(st_Select, Ds_Estoque_Filiais, "SEL_CONSULTA_ESTOQUE_KARDEX_GRAVAR_ITEM", 0)

            Bind_Sou.DataSource = Ds_Estoque_Filiais
            Bind_Sou.DataMember = Ds_Estoque_Filiais.Tables(0).TableName

            dgv_Estoque.DataSource = Bind_Sou


            ' Ranking and sorting happen only with two or more rows; a single row keeps whatever
            ' NR_INDICE_FILIAL the query returned.
            If dgv_Estoque.RowCount > 1 Then
                For nRows = 0 To dgv_Estoque.RowCount - 1
                    ' Example: rows for branches 1 (CNPJ with "/0001"), 2 (= Codigo_Filial), 3 and
                    ' 4 get indexes -1, -2, 1 and 2; the ascending sort then shows 2, 1, 3, 4.
                    If dgv_Estoque.Rows(nRows).Cells("CD_FILIAL").Value <> Codigo_Filial Then
                        ' * * *Retira as Filiais MATRIZ do Contablizador, vale mais pelo CNPJ.
                        If dgv_Estoque.Rows(nRows).Cells("NR_CPFCNPJ_FILIAL").Value.ToString.IndexOf("/0001") >= 0 Then
                            dgv_Estoque.Rows(nRows).Cells("NR_INDICE_FILIAL").Value = -1
                        Else
                            dgv_Estoque.Rows(nRows).Cells("NR_INDICE_FILIAL").Value = nFilial
                            nFilial = nFilial + 1
                        End If
                    Else
                        dgv_Estoque.Rows(nRows).Cells("NR_INDICE_FILIAL").Value = -2
                    End If
                Next
                Bind_Sou.Sort = "NR_INDICE_FILIAL ASC"
            End If

            ' Loads the totals only after the branch grid is filled, because Get_Estoque_Total
            ' skips its query when that grid is empty.
            Get_Estoque_Total()

            st_Select = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sums stock, available stock, transfer and quote quantities across every branch row of the
    ''' material into a single row for dgv_Estoque_Totais.
    ''' </summary>
    Private Sub Get_Estoque_Total()
        Try ' Carrega Filiais.
            ' Without branch rows the totals query is skipped and the totals grid is cleared.
            If dgv_Estoque.RowCount <= 0 Then
                dgv_Estoque_Totais.DataSource = Nothing
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendas do Material."
            Application.DoEvents()

            Dim Filter As String = ""
            ' Re-reads the material from dgv_Pesquisa's current row, so it matches Get_Estoque
            ' only while the selection stays unchanged between the two calls.
            Filter = "(CD_MATERIAL = " & CLng(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value) & ")"
            ' * * * SELECIONA O CADASTRO
            Dim st_Select As String = String.Empty
            Dim rst As New ADODB.Recordset
            Dim Bind_Sou As New BindingSource

            ' The sums include the current branch and head-office rows too; the negative indexes
            ' set in Get_Estoque affect only display order, not these totals.
            st_Select = "SELECT SUM(NR_ESTOQUE) AS NR_ESTOQUE, SUM(NR_ESTOQUE_DISPONIVEL) AS NR_ESTOQUE_DISPONIVEL, " & _
                         "SUM(NR_QUANTIDADE_TRANSFERENCIA) AS NR_QUANTIDADE_TRANSFERENCIA, " & _
                         "SUM(NR_QUANTIDADE_ORCAMENTO) AS NR_QUANTIDADE_ORCAMENTO FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX_GRAVAR_ITEM " & _
                         "WHERE (" & Filter & ")"

            Ds_Estoque_Filiais_Total = New DataSet
            Ds_Estoque_Filiais_Total.Clear()

            Call Set_Data_Pesquisa(st_Select, Ds_Estoque_Filiais_Total, "SEL_CONSULTA_ESTOQUE_KARDEX_GRAVAR_ITEM", 0)

            Bind_Sou.DataSource = Ds_Estoque_Filiais_Total
            Bind_Sou.DataMember = Ds_Estoque_Filiais_Total.Tables(0).TableName

            dgv_Estoque_Totais.DataSource = Bind_Sou

            st_Select = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

            ' Shows the X_BARRA_VERTICAL column only while the branch grid's vertical scrollbar is
            ' visible. First raises an error if the grid holds no VScrollBar control, and the
            ' Catch handles it.
            If dgv_Estoque.Controls.OfType(Of VScrollBar).First.Visible Then
                dgv_Estoque_Totais.Columns("X_BARRA_VERTICAL").Visible = True
            Else
                dgv_Estoque_Totais.Columns("X_BARRA_VERTICAL").Visible = False
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets header alignment on the designer columns of all three grids and copies each branch
    ''' column's visibility and width to the totals grid at the same position.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Pesquisa.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_ALMOXARIFADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_QUANTIDADE_DISPONIVEL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_QUANTIDADE_SOLICITADA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_QUANTIDADE_OUTROS_PEDIDOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_DIFERENCA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Turning off auto-generation before the first binding in Pesquisar limits each grid
            ' to its designed columns.
            dgv_Pesquisa.AutoGenerateColumns = False

            dgv_Estoque.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Estoque.Columns("DS_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Estoque.Columns("NR_ESTOQUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_ORCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_TRANSFERENCIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.AutoGenerateColumns = False

            dgv_Estoque_Totais.Columns("CD_FILIAL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Estoque_Totais.Columns("DS_FILIAL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Estoque_Totais.Columns("NR_ESTOQUE_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_QUANTIDADE_ORCAMENTO_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_QUANTIDADE_TRANSFERENCIA_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_ESTOQUE_DISPONIVEL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.AutoGenerateColumns = False

            ' Matching is by index, so the totals grid needs at least as many columns as
            ' dgv_Estoque, in the same order; this runs once at Load, so later width or visibility
            ' changes are not copied.
            For nX As Integer = 0 To dgv_Estoque.ColumnCount - 1
                dgv_Estoque_Totais.Columns(nX).Visible = dgv_Estoque.Columns(nX).Visible
                dgv_Estoque_Totais.Columns(nX).Width = dgv_Estoque.Columns(nX).Width
            Next
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub ' * * *Fim Alinha_Header* * *
    ' * * >Geral<
    Private Sub frm_Conferencias_Produtos_Quantidades_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the shared form-name and caller variables when this form closes.
        Try
            ' * * *Fecha o Formulario.
            frm_Nome = String.Empty ' Limpa Nome do Formulario.
            frm_Chamou = String.Empty ' Limpa chamador.
        Catch ex As Exception
            Trata_Erros(ex.Message() + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Conferencias_Produtos_Quantidades_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try ' * * *Pressionou uma Tecla.
            ' Only the configured exit key without Shift closes the form; Handled stays False, so
            ' the key is not marked as consumed.
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message() + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Conferencias_Produtos_Quantidades_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter goes to Enter_Tab with the form and event, and Esc closes the form.
            Select Case Asc(e.KeyChar)
                Case 13 : Call Enter_Tab(Me, e)
                Case 27 ' ESC - Sair.
                    Me.Close()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message() + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Conferencias_Produtos_Quantidades_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Runs before any grid is bound, so the AutoGenerateColumns settings are already in
            ' place when Pesquisar binds data.
            Call Alinha_Header()
            ' * * *Carrega Icones da Toolstrip.
            Call Carrega_Imagens()
            ' * * *Carrega Direitos do Usuario no Menu.
            Call Dicas_BarraMenu(Me, bar_Menu)
            ' * * *Carrega Direitos do Usuario no Formulario.
            Call Carrega_Configuracoes_Formulario(Me)

            ' Shows the branch code that Get_Estoque compares against to rank rows as the current
            ' branch.
            Me.Text = "VALIDAÇÃO ESTOQUE - FILIAL " & Codigo_Filial
            lab_NrQuantidade.Text = "DETALHES DA VALIDAÇÃO DO ESTOQUE - FILIAL " & Codigo_Filial
        Catch ex As Exception
            Trata_Erros(ex.Message() + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Conferencias_Produtos_Quantidades_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' Runs the search from Shown, so the query starts after the form has first been
            ' displayed.
            Call Pesquisar()
        Catch ex As Exception
            Trata_Erros(ex.Message() + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ' * * >Botoes<
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the exit key's name wrapped in braces, the SendKeys syntax for named keys, so
            ' closing goes through the KeyDown handler.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message() + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub ' * * *Fim_btn_Sair_Click* * *
    Private Sub cmd_Calcular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Calcular.Click
        Try
            ' This button only closes the form; it does not compute anything.
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message() + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the branch stock only when the active tab's text is exactly "Estoque por Filial";
    ''' any other tab does nothing.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellContentClick
        If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

        Select Case tab_Principal.SelectedTab.Text
            Case Is = "Estoque por Filial"
                Call Get_Estoque()
        End Select
    End Sub

    ''' <summary>
    ''' Repeats the same tab check. A click that also changes the selection fires both handlers, so
    ''' the branch and totals queries can run twice for one action.
    ''' </summary>
    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
        If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

        Select Case tab_Principal.SelectedTab.Text
            Case Is = "Estoque por Filial"
                Call Get_Estoque()
        End Select
    End Sub
End Class
