' Lists the current user's production-order consumption items that have no stock, and for the
' chosen material shows warehouse balances and lot stock in two detail grids. On Shown it loads
' permissions, header alignment, images and saved settings, fills the item grid, then loads both
' detail grids from the item grid's current row. A cell click reloads both details, while key-up
' reloads only the detail on the visible tab. The toolbar prints a report filtered by the same
' user code, closes the form through the exit shortcut key, or builds a purchase request from the
' selected rows and opens it.
Imports Ninject

Public Class frm_PesqOrdem_Producao_Consumo_Itens_Sem_Estoque

    ''' <summary>
    ''' Filled by Get_Permissao_Usuario when the form is first shown.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Each DataSet/BindingSource pair lives as long as the form: every reload clears the DataSet,
    ''' refills it and rebinds the same BindingSource.
    ''' </summary>
    Dim Ds_Pesquisa_Item As New DataSet
    Dim Bs_Pesquisa_Item As New BindingSource
    Dim Ds_Estoque_Almoxarifado As New DataSet
    Dim Bs_Estoque_Almoxarifado As New BindingSource
    Dim Ds_Estoque_Lotes As New DataSet
    Dim Bs_Estoque_Lotes As New BindingSource
    Dim Cor As Color = ColorTranslator.FromHtml("#EBEBEB")

    ''' <summary>
    ''' Images are picked by fixed index from the main form's shared image list; an index outside
    ''' the list throws, so the buttons after it get no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            nav_Bar.ImageList = frm_Principal.img_Menus

            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btnSolicitacaoCompra.Image = frm_Principal.img_Menus.Images.Item(155)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Columns are found by name, so they must already exist from the designer, since this runs
    ''' before any data is bound; a missing name throws and skips the remaining steps, including the
    ''' AutoGenerateColumns settings.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Estoque.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Estoque.Columns("DS_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            dgv_Estoque.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Estoque.Columns("DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Estoque.Columns("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Estoque.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_ESTOQUE_DISPONIVEL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Lotes.Columns("CD_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lotes.Columns("DT_FABRICACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lotes.Columns("DT_VENCIMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lotes.Columns("VL_VENDA_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lotes.Columns("VL_MINIMO_VENDA_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lotes.Columns("NR_ESTOQUE_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lotes.Columns("NR_QUANTIDADE_REQUISICAO_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lotes.Columns("NR_QUANTIDADE_PEDIDOS_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lotes.Columns("NR_QUANTIDADE_ORCAMENTOS_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lotes.Columns("NR_ESTOQUE_TOTAL_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Almoxarifado.Columns("CD_FILIAL_ALMOXARIFADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Almoxarifado.Columns("NR_ESTOQUE_ALMOXARIFADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight


            ' Set before Carrega_Grid_Itens binds data, so binding fills only the designer columns
            ' instead of adding one for every query field.
            dgv_Estoque.AutoGenerateColumns = False
            dgv_Almoxarifado.AutoGenerateColumns = False
            dgv_Lotes.AutoGenerateColumns = False

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only updates the status bar; DoEvents lets the "Aguarde" text paint before it is replaced by
    ''' "Pronto.".
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqOrdem_Producao_Consumo_Itens_Sem_Estoque_Financeiros_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            '-----------------------------------------------------------
            '
            'Função utilizada para centralizar os atalhos do teclado
            '-----------------------------------------------------------
            If e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Shows table information for the view this form reads.
                Call Informacao_Tabelas(Me, "", "SEL_ORDEM_PRODUCAO_CONSUMO_SEM_ESTOQUE")
                Exit Sub
            End If

            If e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqOrdem_Producao_Consumo_Itens_Sem_Estoque_Financeiros_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            '-----------------------------------------------------------
            '
            'Função utilizada para centralizar os atalhos do teclado
            '-----------------------------------------------------------
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: the item grid must be filled before the two detail loads, because both read
    ''' dgv_Estoque.CurrentRow; with no items they exit early and the detail grids stay empty.
    ''' </summary>
    Private Sub frm_PesqOrdem_Producao_Consumo_Itens_Sem_Estoque_Financeiros_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, nav_Bar)

            Call Alinha_Header()
            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Carrega_Grid_Itens()
            Call Get_Estoque_Almoxarifado()
            Call Get_Estoque_Lotes()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Grid_Itens()
        Try
            Ds_Pesquisa_Item.Clear()
            ' The user code is placed straight into the SQL text, e.g. user 15 gives "... WHERE
            ' CD_USUARIO = 15", so only that user's rows are listed.
            Dim strSelect As String = String.Format("SELECT * FROM DBO.SEL_ORDEM_PRODUCAO_CONSUMO_SEM_ESTOQUE WHERE CD_USUARIO = {0}", Variaveis.Codigo_Usuario)
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)
            Call Set_Data_Pesquisa(strSelect, Ds_Pesquisa_Item, "SEL_ORDEM_PRODUCAO_CONSUMO_SEM_ESTOQUE", 0)

            Bs_Pesquisa_Item.DataSource = Ds_Pesquisa_Item
            ' Assumes Set_Data_Pesquisa added at least one table to the DataSet; the first table
            ' is the one bound.
            Bs_Pesquisa_Item.DataMember = Ds_Pesquisa_Item.Tables.Item(0).TableName

            dgv_Estoque.DataSource = Bs_Pesquisa_Item

            Call Loading_Fim(False)

            Dim strWhere As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Get_Estoque_Almoxarifado()
        Try
            ' Fills the shared frm_Chamou with frm_Nome only when it is still empty.
            If Variaveis.frm_Chamou = "" Then Variaveis.frm_Chamou = Variaveis.frm_Nome

            If dgv_Estoque.CurrentRow Is Nothing Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque Almoxarifado."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Ds_Estoque_Almoxarifado.Clear()
            ' The material code of the current item row is concatenated into the filter, e.g.
            ' CD_MATERIAL 1020 gives "WHERE (CD_MATERIAL = 1020)".
            Call Set_Data_Pesquisa("SELECT * FROM DBO.SEL_MATERIAIS_ESTOQUE_ALMOXARIFADO WHERE (CD_MATERIAL = " & dgv_Estoque.CurrentRow.Cells("CD_MATERIAL").Value & ")", Ds_Estoque_Almoxarifado, "SEL_MATERIAIS_ESTOQUE_ALMOXARIFADO", 0)

            Bs_Estoque_Almoxarifado.DataSource = Ds_Estoque_Almoxarifado
            Bs_Estoque_Almoxarifado.DataMember = Ds_Estoque_Almoxarifado.Tables.Item(0).TableName

            ' The navigator follows whichever detail loaded last: on Shown that is the lots grid,
            ' on a cell click it is this warehouse grid.
            nav_Bar.BindingSource = Bs_Estoque_Almoxarifado
            dgv_Almoxarifado.DataSource = Bs_Estoque_Almoxarifado

            Call Loading_Fim(False)

            Dim strWhere As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

            ' DataTable.Compute sums NR_ESTOQUE over all rows, e.g. 10 and 2.5 give 12.5; with no
            ' rows Sum yields DBNull, which CDbl cannot convert, hence the separate 0 branch.
            If dgv_Almoxarifado.RowCount > 0 Then
                lbl_VlSaldo_Almoxarifado.Text = CDbl(Ds_Estoque_Almoxarifado.Tables.Item("SEL_MATERIAIS_ESTOQUE_ALMOXARIFADO").Compute("Sum(NR_ESTOQUE)", ""))
            Else
                lbl_VlSaldo_Almoxarifado.Text = 0
            End If

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as Get_Estoque_Almoxarifado for the lots view, without a total label.
    ''' </summary>
    Private Sub Get_Estoque_Lotes()
        Try
            If Variaveis.frm_Chamou = "" Then Variaveis.frm_Chamou = Variaveis.frm_Nome

            If dgv_Estoque.CurrentRow Is Nothing Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque Lotes."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Ds_Estoque_Lotes.Clear()
            Call Set_Data_Pesquisa("SELECT * FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX_LOTES WHERE (CD_MATERIAL = " & dgv_Estoque.CurrentRow.Cells("CD_MATERIAL").Value & ")", Ds_Estoque_Lotes, "SEL_CONSULTA_ESTOQUE_KARDEX_LOTES", 0)

            Bs_Estoque_Lotes.DataSource = Ds_Estoque_Lotes
            Bs_Estoque_Lotes.DataMember = Ds_Estoque_Lotes.Tables.Item(0).TableName

            nav_Bar.BindingSource = Bs_Estoque_Lotes
            dgv_Lotes.DataSource = Bs_Estoque_Lotes

            Call Loading_Fim(False)

            Dim strWhere As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the configured exit key as a keystroke, wrapped in braces as SendKeys expects
            ' for named keys, so closing goes through the form's KeyDown handler.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads lots first, then warehouse, so the navigator ends bound to the warehouse grid.
    ''' </summary>
    Private Sub dgv_Estoque_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Estoque.CellClick
        Call Get_Estoque_Lotes()
        Call Get_Estoque_Almoxarifado()
    End Sub

    Private Sub dgv_Estoque_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Estoque.CellFormatting
        Try
            ' Both quantity columns get the same colouring: zero or less is MistyRose, more is
            ' GreenYellow, e.g. 0 is MistyRose and 3 is GreenYellow; cells whose value is Nothing
            ' keep their default colour.
            If dgv_Estoque.Columns(e.ColumnIndex).Name = "NR_QUANTIDADE_FILIAL" Then
                If e.Value IsNot Nothing Then
                    If e.Value <= 0 Then
                        e.CellStyle.BackColor = Color.MistyRose
                    Else
                        e.CellStyle.BackColor = Color.GreenYellow
                    End If
                End If
            End If

            If dgv_Estoque.Columns(e.ColumnIndex).Name = "NR_QUANTIDADE_MATRIZ" Then
                If e.Value IsNot Nothing Then
                    If e.Value <= 0 Then
                        e.CellStyle.BackColor = Color.MistyRose
                    Else
                        e.CellStyle.BackColor = Color.GreenYellow
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Estoque_KeyUp(sender As Object, e As KeyEventArgs) Handles dgv_Estoque.KeyUp
        Try
            ' An empty grid leaves the detail grids as they are.
            If dgv_Estoque.RowCount <= 0 Then Exit Sub

            ' Chosen by the tab caption text, so only the visible detail follows the keyboard; the
            ' other tab keeps the previous material's data until a cell click reloads both.
            Select Case tab_Principal.SelectedTab.Text
                Case "Lotes"
                    Call Get_Estoque_Lotes()
                Case "Almoxarifado"
                    Call Get_Estoque_Almoxarifado()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' Print settings are opened before the report parameters are set.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Uses the same user filter as the item grid, e.g. user 15 gives
            ' "{SEL_ORDEM_PRODUCAO_CONSUMO_SEM_ESTOQUE.CD_USUARIO} = 15"; frm_Chamou records this
            ' form for the report call.
            Variaveis.Ds_Formula_Relatorio = "{SEL_ORDEM_PRODUCAO_CONSUMO_SEM_ESTOQUE.CD_USUARIO} = " & Variaveis.Codigo_Usuario
            Variaveis.frm_Chamou = Me.Name
            Call Centra_Relatorio("rel_Produto_Consumido.lay", "DADOS DA ORDEM DE PRODUÇÃO.", "Relatório de Ordem de Produção", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnSolicitacaoCompra_Click(sender As Object, e As EventArgs) Handles btnSolicitacaoCompra.Click
        Try
            ' The service receives a database context from the IoC kernel and the shared
            ' repository instance.
            Dim svcSolicitacaoCompra As New Mivorio.Empresarial.Negocios.Compras.SolicitacaoCompraServico(Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)(), Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)

            ' The request header is created for the current user, branch and company before any
            ' item is checked, so it is created even when no rows are selected.
            Dim cdSolicitacao As Integer? = svcSolicitacaoCompra.GerarSolicitacaoCompra(Variaveis.Codigo_Usuario, Variaveis.Codigo_Filial, Variaveis.Codigo_Empresa)

            ' Only rows selected in the item grid become request items, each with its material
            ' code and quantity; with no request code nothing is inserted.
            For Each itemPedido As DataGridViewRow In dgv_Estoque.Rows
                If itemPedido.Selected AndAlso cdSolicitacao.HasValue Then
                    svcSolicitacaoCompra.InserirItensSolicitacaoCompra(cdSolicitacao.Value, Variaveis.Codigo_Usuario, itemPedido.Cells("CD_MATERIAL").Value, itemPedido.Cells("NR_QUANTIDADE").Value)
                End If
            Next

            ' The new request code is handed over through the shared Codigo_Pesquisado and
            ' frm_Nome before the purchase request form is opened as a child of the main window.
            If Not IsNothing(cdSolicitacao) Then
                Codigo_Pesquisado = cdSolicitacao.Value
                frm_Nome = Me.Name
                CentraMDIFilho(frm_Principal, frm_Compras_Solicitacao, 0)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
