' Drives a material search window opened from sales, order, requisition and report screens. On
' first display it reads system, branch, company, budget, requisition and user settings into
' shared variables, then adapts buttons, search fields and the discount column to the calling form
' held in frm_Chamou_Pesquisa. dgv_Pesquisa holds the results, and clicking or moving through it
' reloads the grid on the selected tab for the current row's CD_MATERIAL. Discounts typed into
' PR_DESCONTO_ITEM are checked against the promotion price, a 100 percent ceiling and the payment
' form's maximum, with an authorization window as fallback. The save and search buttons replay
' keyboard shortcuts, while double-click and multi-select call Selecionar.
Partial Public Class frm_PesqMateriais_Gravar_Itens
    Inherits System.Windows.Forms.Form

    ' Tool bar images (indexes of frm_Principal.img_Menus, as the other screens use them).
    Private Sub Carrega_Imagens()
        Try
            ' The bar shares the main form's image list, and the buttons below take their images
            ' by index from that same list; any failure goes to Trata_Erros with the method name
            ' and the form stays open.
            Me.Nav_Bar.ImageList = frm_Principal.img_Menus
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Form"

    ''' <summary>
    ''' Runs when the form is first shown, after its controls exist, so settings and caller-specific
    ''' changes apply to the ready grid; all steps share one Try, so an exception stops everything
    ''' after it and is passed to Trata_Erros.
    ''' </summary>
    Private Sub frm_PesqMateriais_Gravar_Itens_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown

        Try

            Carrega_Imagens()
            Call Dicas_BarraMenu(Me, Nav_Bar)
            Call Carrega_Configuracoes_Formulario(Me)

            ' Captures the caller name from frm_Nome; the Select blocks below, the discount check
            ' in CellEndEdit and the payment-form lookup all branch on this value.
            frm_Chamou_Pesquisa = frm_Nome

            ' Starts from the shared field and method defaults; the orçamento cases below may
            ' override both to index 1.
            Me.cmb_Campos.SelectedIndex = Codigo_Campo
            Me.cmb_Metodo.SelectedIndex = X_Metodo

            Dim Ds_Configuracoes As New DataSet

            Ds_Configuracoes = Get_Configuracoes_Padrao_Sistema()

            ' Each settings block reads only the first row of the first table and skips assignment
            ' when the query returns no table or no row, so the shared variable keeps whatever
            ' value it held before.
            If Ds_Configuracoes.Tables.Count > 0 Then
                If Ds_Configuracoes.Tables(0).Rows.Count > 0 Then
                    X_Pesquisa_Cod_Identificacao_Vinculado = Ds_Configuracoes.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                    X_Cod_Identificacao_OBS = Ds_Configuracoes.Tables(0).Rows(0).Item("X_IDENTIFICACAO_MATERIAL_OBS").ToString
                    X_Exibir_Estoque = Ds_Configuracoes.Tables(0).Rows(0).Item("X_EXIBIR_ESTOQUE_PESQUISA_MATERIAIS").ToString
                End If
            End If

            Dim Ds_Configuracoes_Filial As New DataSet

            Ds_Configuracoes_Filial = Get_Configuracoes_Filial()

            If Ds_Configuracoes_Filial.Tables.Count > 0 Then
                If Ds_Configuracoes_Filial.Tables(0).Rows.Count > 0 Then
                    Cod_Almoxarifado_Padrao = Ds_Configuracoes_Filial.Tables(0).Rows(0).Item("CD_ALMOXARIFADO_PADRAO").ToString
                End If
            End If

            Dim Ds_Configuracoes_Empresa As New DataSet

            Ds_Configuracoes_Empresa = Get_Configuracoes_Empresa()

            If Ds_Configuracoes_Empresa.Tables.Count > 0 Then
                If Ds_Configuracoes_Empresa.Tables(0).Rows.Count > 0 Then
                    ' The column text is converted implicitly to Boolean for this If; text that
                    ' does not convert raises an exception, and the Catch then skips all remaining
                    ' settings and caller setup.
                    If Ds_Configuracoes_Empresa.Tables(0).Rows(0).Item("X_USA_CONTROLE_ALMOXARIFADO").ToString Then
                        Usa_Controle_por_Almoxarifado = 1
                    Else
                        Usa_Controle_por_Almoxarifado = 0
                    End If
                End If
            End If

            Dim Ds_Configuracoes_Orcamentos As New DataSet

            Ds_Configuracoes_Orcamentos = Get_Configuracoes_Orcamentos()

            If Ds_Configuracoes_Orcamentos.Tables.Count > 0 Then
                If Ds_Configuracoes_Orcamentos.Tables(0).Rows.Count > 0 Then
                    X_Validar_Comissao_Tabela_Preco = Ds_Configuracoes_Orcamentos.Tables(0).Rows(0).Item("X_VALIDAR_COMISSAO_TABELA_PRECO").ToString
                    X_Habilitar_Desconto_Orcamento = Ds_Configuracoes_Orcamentos.Tables(0).Rows(0).Item("X_HABILITAR_DESCONTO_JANELA_GRAVAR_ITENS").ToString
                End If
            End If

            Dim Ds_Configuracoes_Requisicao As New DataSet

            Ds_Configuracoes_Requisicao = Get_Configuracoes_Requisicao()

            If Ds_Configuracoes_Requisicao.Tables.Count > 0 Then
                If Ds_Configuracoes_Requisicao.Tables(0).Rows.Count > 0 Then
                    X_Habilitar_Desconto_Requisicao = Ds_Configuracoes_Requisicao.Tables(0).Rows(0).Item("X_HABILITAR_DESCONTO_JANELA_GRAVAR_ITENS").ToString
                End If
            End If

            Dim Ds_Configuracoes_Usuario As New DataSet

            Ds_Configuracoes_Usuario = Get_Configuracoes_Usuario()

            If Ds_Configuracoes_Usuario.Tables.Count > 0 Then
                If Ds_Configuracoes_Usuario.Tables(0).Rows.Count > 0 Then
                    X_Permitir_Desconto_Item = Ds_Configuracoes_Usuario.Tables(0).Rows(0).Item("X_PERMITIR_DESCONTO_ITEM").ToString
                End If
            End If

            btn_MultiSelecao.ToolTipText = "Multi-Seleção - CTRL + F12"

            Call Verifica_Colunas_Grid_Extras_Pesquisas(dgv_Estoque)

            Select Case frm_Chamou_Pesquisa

                Case "frm_Rel_Compras"

                    ' txt_Relatorio names the report field for Get_Campo_Digitado_Relatorios; it
                    ' is cleared again at Sair once the call returns.
                    txt_Relatorio = "txt_Produto"

                    Call Get_Campo_Digitado_Relatorios()

                Case "frm_Orcamentos_Balcao_Estoque"

                    ' Opened only to look at stock, so saving, multi-selection and the sale
                    ' quantity column are hidden.
                    btn_Salvar.Visible = False
                    btn_MultiSelecao.Visible = False

                    dgv_Pesquisa.Columns("NR_QUANTIDADE_VENDA").Visible = False

                Case "frm_Orcamentos_Balcao"

                    ' A numeric product text is left to the default search; free text switches to
                    ' field and method index 1, copies the text into txt_Texto and sets
                    ' X_Pesquisa_Nome_Digitado so the search runs at once below. Blank text jumps
                    ' straight to Sair.
                    If Not IsNumeric(frm_Orcamentos_Balcao.txt_Produto.Text) Then
                        If Trim(frm_Orcamentos_Balcao.txt_Produto.Text) = "" Then GoTo Sair
                        X_Pesquisa_Nome_Digitado = True
                        Me.cmb_Campos.SelectedIndex = 1
                        Me.cmb_Metodo.SelectedIndex = 1
                        Me.txt_Texto.Text = frm_Orcamentos_Balcao.txt_Produto.Text
                    End If
                Case "frm_Orcamentos_Itens"

                    ' Same rule as the balcão case, reading the product box of
                    ' frm_Orcamentos_Itens.
                    If Not IsNumeric(frm_Orcamentos_Itens.txt_Produto.Text) Then
                        If Trim(frm_Orcamentos_Itens.txt_Produto.Text) = "" Then GoTo Sair
                        X_Pesquisa_Nome_Digitado = True
                        Me.cmb_Campos.SelectedIndex = 1
                        Me.cmb_Metodo.SelectedIndex = 1
                        Me.txt_Texto.Text = frm_Orcamentos_Itens.txt_Produto.Text
                    End If
            End Select
Sair:
            ' Both shared report names are cleared on every path, including the GoTo from a blank
            ' product box, so a later search does not see them.
            txt_Relatorio = ""
            lbl_Relatorio = ""

            ' Runs the search immediately with the typed name; this call passes False, while the
            ' promotion button passes True.
            If X_Pesquisa_Nome_Digitado Then
                Call Pesquisar(False)
            End If

            ' Order matters: the caller rules may show the discount column, and the user
            ' permission check after them hides it again. Example: an orçamento caller with
            ' X_Habilitar_Desconto_Orcamento True but X_Permitir_Desconto_Item False ends with the
            ' column hidden. Pedido and nota callers leave the column as it was.
            Select Case frm_Chamou_Pesquisa
                Case "frm_Orcamentos_Balcao", "frm_Orcamentos_Itens"
                    If X_Habilitar_Desconto_Orcamento Then dgv_Pesquisa.Columns("PR_DESCONTO_ITEM").Visible = True
                Case "frm_Pedidos_Itens", "frm_Pedidos_Balcao", "frm_Pedidos_Rapido", "frm_Outras_Notas_Itens", "frm_Notas_Faturamento_Itens"
                Case "frm_Requisicao_Itens", "frm_Requisicao_Simplificada"
                    If X_Habilitar_Desconto_Requisicao Then dgv_Pesquisa.Columns("PR_DESCONTO_ITEM").Visible = True
            End Select

            If X_Permitir_Desconto_Item = False Then dgv_Pesquisa.Columns("PR_DESCONTO_ITEM").Visible = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

#End Region

#Region "Menus Inferiores"

    ''' <summary>
    ''' The button is disabled first, so further clicks on it cannot call Selecionar again.
    ''' </summary>
    Private Sub btn_MultiSelecao_Click(sender As System.Object, e As System.EventArgs) Handles btn_MultiSelecao.Click

        btn_MultiSelecao.Enabled = False

        Call Selecionar(True)

    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click

        Try

            Me.Close()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

#End Region

#Region "DataGridView Pesquisa"

    ''' <summary>
    ''' Clicking a cell's content refreshes the tab grid for the clicked row, as CellClick and KeyUp
    ''' do below.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellContentClick
        Call PesquisarGridSecundaria()
    End Sub


    Private Sub dgv_Pesquisa_RowErrorTextChanged(sender As System.Object, e As System.Windows.Forms.DataGridViewRowEventArgs) Handles dgv_Pesquisa.RowErrorTextChanged

    End Sub

    Private Sub dgv_Pesquisa_RowErrorTextNeeded(sender As System.Object, e As System.Windows.Forms.DataGridViewRowErrorTextNeededEventArgs) Handles dgv_Pesquisa.RowErrorTextNeeded

    End Sub

    ''' <summary>
    ''' Fires after editing any cell, but it always checks the current row's PR_DESCONTO_ITEM.
    ''' DBNull and non-numeric text count as 0, and a value of 0 or below skips every check below.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellEndEdit(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellEndEdit

        Dim Valor_Informado As String = "0"

        If Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells("PR_DESCONTO_ITEM").Value) Then
            Valor_Informado = dgv_Pesquisa.CurrentRow.Cells("PR_DESCONTO_ITEM").Value
        End If

        If Not IsNumeric(Valor_Informado) Then Valor_Informado = 0

        If Valor_Informado > 0 Then

            '--------------------------------------------
            ' VERIFICAR SE ESTA EM PROMOÇÃO
            '--------------------------------------------

            If IsNumeric(dgv_Pesquisa.CurrentRow.Cells("VL_PROMOCAO").Value) Then
                ' A material with a promotion price above zero takes no discount: the cell goes
                ' back to 0 and the edit ends here.
                If CDbl(dgv_Pesquisa.CurrentRow.Cells("VL_PROMOCAO").Value) > 0 Then
                    dgv_Pesquisa.CurrentRow.Cells("PR_DESCONTO_ITEM").Value = 0
                    MsgBox("PRODUTO EM PROMOÇÃO! NÃO É POSSÍVEL INFORMAR DESCONTO.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' Percent ceiling: 100 is accepted, while 100.5 is reset to 0 with a warning.
            If Valor_Informado > 100 Then
                MsgBox("PERCENTUAL DO DESCONTO NÃO PODE SER MAIOR QUE O VALOR TOTAL!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                dgv_Pesquisa.CurrentRow.Cells("PR_DESCONTO_ITEM").Value = 0
                Exit Sub
            End If

            '--------------------------------------------------
            ' VERIFICAR SE ESTA DENTRO DO LIMITE PERMITIDO
            '--------------------------------------------------

            frm_Principal.st_Status.Text = "Aguarde... Verificando Valor Máximo Desconto Forma de Pagamento."
            ' Lets the status bar repaint before the database lookup.
            Application.DoEvents()

            Dim Valor_Validar_Maximo As String = ""
            Dim Valor_Validar_Forma As String = ""

            ' The payment form code comes from the caller's header form. Pedido and nota callers
            ' set nothing, so the code stays empty and becomes 0 below. frm_Orcamentos_Itens reads
            ' its code from frm_Orcamentos.
            Select Case frm_Chamou_Pesquisa
                Case "frm_Orcamentos_Balcao"
                    Valor_Validar_Forma = frm_Orcamentos_Balcao.txt_FrPagto.Text
                Case "frm_Orcamentos_Itens"
                    Valor_Validar_Forma = frm_Orcamentos.txt_FrPagto.Text
                Case "frm_Pedidos_Itens", "frm_Pedidos_Balcao", "frm_Pedidos_Rapido", "frm_Outras_Notas_Itens", "frm_Notas_Faturamento_Itens"
                Case "frm_Requisicao_Itens"
                    Valor_Validar_Forma = frm_Requisicao.txt_FrPagto.Text
                Case "frm_Requisicao_Simplificada"
                    Valor_Validar_Forma = frm_Requisicao_Simplificada.txt_FrPagto.Text
            End Select

            If Not IsNumeric(Valor_Validar_Forma) Then Valor_Validar_Forma = "0"

            ' Looks up PR_MAXIMO_DESCONTO for that payment form; a non-numeric result becomes 0,
            ' which the If below treats as no limit.
            Valor_Validar_Maximo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "PR_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Valor_Validar_Forma)

            If Not IsNumeric(Valor_Validar_Maximo) Then Valor_Validar_Maximo = 0

            ' Example: a 15 percent discount against a 10 percent maximum shows the limit message
            ' and opens frm_Autoriza_Credito, while 8 percent passes silently. If
            ' X_Autorizou_Credito is False when that window returns, the discount is reset to 0;
            ' otherwise the 15 stays.
            If Valor_Validar_Maximo > 0 Then
                If CDbl(Valor_Informado) > CDbl(Valor_Validar_Maximo) Then
                    MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & Chr(13) & Chr(10) & _
                                   "Percentual Máximo de Desconto Configurado: " & Valor_Validar_Maximo, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    ' frm_Chamou tells the authorization window which form asked for it.
                    frm_Chamou = Me.Name
                    Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    If X_Autorizou_Credito = False Then
                        dgv_Pesquisa.CurrentRow.Cells("PR_DESCONTO_ITEM").Value = 0
                    End If
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' The grid reuses its editing control, so the numeric key filter is removed first; without
    ''' that it would stay attached when another column is edited, or be added twice. Only column
    ''' index 4 gets Grid_Numeros_Decimal.
    ''' </summary>
    Private Sub dgv_Pesquisa_EditingControlShowing(sender As System.Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgv_Pesquisa.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        Select Case CType(sender, DataGridView).CurrentCell.ColumnIndex
            Case 4
                AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        End Select
    End Sub

    ''' <summary>
    ''' A blank value in column 6 or 7 cancels validation and keeps the user in the cell until
    ''' something is typed; any exception is ignored and leaves e.Cancel as it was.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellValidating(sender As System.Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgv_Pesquisa.CellValidating
        Try

            Select Case e.ColumnIndex
                Case 6, 7
                    If Trim(e.FormattedValue) = "" Then
                        e.Cancel = True
                    End If
            End Select

        Catch ex As Exception

        End Try
    End Sub

    Private Sub dgv_Pesquisa_CellFormatting(sender As System.Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgv_Pesquisa.CellFormatting
        Try

            ' A row whose X_ATIVO_EXTENSO shows "Não" gets a MistyRose background for the whole
            ' row, not just that cell.
            If dgv_Pesquisa.Columns(e.ColumnIndex).Name = "X_ATIVO_EXTENSO" Then
                If Not e.Value Is Nothing Then
                    If e.Value.ToString = "Não" Then
                        Me.dgv_Pesquisa.Rows.Item(e.RowIndex).DefaultCellStyle.BackColor = Color.MistyRose
                    End If
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Botões da Tela"

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try

            ' The second argument lists both views the search reads, one per line.
            Call Informacao_Tabelas(Me, "TBL_MATERIAIS", "SEL_MATERIAIS_PESQUISA_GRAVAR_ITEM" & vbNewLine & _
                                              "SEL_MATERIAIS_PESQUISA_GRAVAR_ITEM_PROMOCAO")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "TabControl"

    Private Sub tab_Principal_Click(sender As System.Object, e As System.EventArgs) Handles tab_Principal.Click
        Call PesquisarGridSecundaria()
    End Sub

#End Region

#Region "Escolher Itens"

    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try

            ' Sends the keystroke configured for Cd_Salvar, so a click is handled like pressing
            ' that save key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Estoque"

    ''' <summary>
    ''' Traffic-light stock image: stock above the minimum is green, stock above zero but at or
    ''' below the minimum is yellow, and zero or negative is red. Example: with a minimum of 10,
    ''' stock 12 gives green, 5 gives yellow and 0 gives red.
    ''' </summary>
    Private Sub dgv_Estoque_CellFormatting(sender As System.Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgv_Estoque.CellFormatting
        If dgv_Estoque.Columns(e.ColumnIndex).Name = "DS_IMAGEM_ESTOQUE" Then
            If CDbl(dgv_Estoque.Rows(e.RowIndex).Cells("NR_ESTOQUE").Value) > 0 Then
                If CDbl(dgv_Estoque.Rows(e.RowIndex).Cells("NR_ESTOQUE").Value) > CDbl(dgv_Estoque.Rows(e.RowIndex).Cells("NR_ESTOQUE_MINIMO_GERAL").Value) Then
                    dgv_Estoque.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE").Value = img_Estoque_Green
                Else
                    dgv_Estoque.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE").Value = img_Estoque_Yellow
                End If
            Else
                dgv_Estoque.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE").Value = img_Estoque_Red
            End If
        End If
    End Sub

    Private Sub dgv_Estoque_Totais_CellFormatting(sender As System.Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)

    End Sub

#End Region

#Region "Pesquisas Extras"

    Private Sub btn_Pesquisar_Normal_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar_Normal.Click
        Try

            ' Like save, the normal search button replays the key configured for Cd_Pesquisar.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Promocao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar_Promocao.Click
        ' The promotion search calls Pesquisar with True; the typed-name search in the Shown
        ' handler uses False.
        Call Pesquisar(True)
    End Sub

#End Region

#Region "Pesquisa Amarrações"

    ''' <summary>
    ''' Loads the Agregados tab for the current material. The query is filtered by the row's
    ''' CD_MATERIAL, the dataset is cleared first so earlier rows do not pile up, and the
    ''' BindingSource points at the first table. Nav_Bar is rebound to this source, so the bar then
    ''' navigates this grid. With no search rows it exits before the loading indicator starts.
    ''' </summary>
    Private Sub Get_Estoque_Agregados()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendas do Material."
            Application.DoEvents()

            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            Dim Parametros As String = "(CD_MATERIAL = " & dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value & ")"
            Dim Where As String = String.Empty

            Call Loading_Inicia(False)

            Ds_Estoque_Agregado.Clear()
            Call Set_Data_Pesquisa("SELECT * FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX_AGREGADO WHERE (" & Parametros & ")", Ds_Estoque_Agregado, "SEL_CONSULTA_ESTOQUE_KARDEX_AGREGADO")

            Bs_Estoque_Agregado.DataSource = Ds_Estoque_Agregado
            Bs_Estoque_Agregado.DataMember = Ds_Estoque_Agregado.Tables(0).TableName
            Nav_Bar.BindingSource = Bs_Estoque_Agregado

            dgv_Agregados.DataSource = Bs_Estoque_Agregado

            Call Loading_Fim(False)

            Where = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as Get_Estoque_Agregados, but for the Similares tab, using the generic kardex
    ''' view, Ds_Estoque_Generico and dgv_Genericos.
    ''' </summary>
    Private Sub Get_Estoque_Generico()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendas do Material."
            Application.DoEvents()

            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            Dim Parametros As String = "(CD_MATERIAL = " & dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value & ")"
            Dim Where As String = String.Empty

            Call Loading_Inicia(False)

            Ds_Estoque_Generico.Clear()
            Call Set_Data_Pesquisa("SELECT * FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX_GENERICO WHERE (" & Parametros & ")", Ds_Estoque_Generico, "SEL_CONSULTA_ESTOQUE_KARDEX_GENERICO")

            Bs_Estoque_Generico.DataSource = Ds_Estoque_Generico
            Bs_Estoque_Generico.DataMember = Ds_Estoque_Generico.Tables(0).TableName
            Nav_Bar.BindingSource = Bs_Estoque_Generico

            dgv_Genericos.DataSource = Bs_Estoque_Generico

            Call Loading_Fim(False)

            Where = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Pesquisando Dados Secundarios"

    ''' <summary>
    ''' Changing tabs calls PesquisarDadosSecundarios, a different routine from the
    ''' PesquisarGridSecundaria used by clicks and keys.
    ''' </summary>
    Private Sub tab_Principal_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles tab_Principal.SelectedIndexChanged
        Call PesquisarDadosSecundarios()
    End Sub

    ''' <summary>
    ''' After a key moves the current row, the tab grid is reloaded for the new material.
    ''' </summary>
    Private Sub dgv_Pesquisa_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles dgv_Pesquisa.KeyUp
        Call PesquisarGridSecundaria()
    End Sub

    Private Sub dgv_Pesquisa_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellClick
        Call PesquisarGridSecundaria()
    End Sub

    ''' <summary>
    ''' Chooses what to load from the selected tab's caption text, so a caption must match exactly,
    ''' accents included; unknown captions and an empty result grid load nothing. Estoque por Filial
    ''' loads only when X_Exibir_Estoque from the system settings is True.
    ''' </summary>
    Private Sub PesquisarGridSecundaria()

        If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

        Select Case tab_Principal.SelectedTab.Text
            Case "Estoque por Filial"
                If X_Exibir_Estoque Then Call Get_Estoque()
            Case "Almoxarifado"
                Call Get_Estoque_Almoxarifado()
            Case "Valor Venda/Indíce Fr. Pagto."
                Call Get_Valor_Indice_Forma_Pagamento()
            Case "Agregados"
                Call Get_Estoque_Agregados()
            Case "Similares"
                Call Get_Estoque_Generico()
        End Select

    End Sub

#End Region

    ''' <summary>
    ''' Double-clicking the result grid runs the same Selecionar(True) as multi-selection, but
    ''' without disabling the button.
    ''' </summary>
    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick

        Call Selecionar(True)

    End Sub

End Class
