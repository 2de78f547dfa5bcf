' Event handlers for a stock lookup form: input boxes for product, barcode, identification code
' and group, formatting of the stock grids, and switching between detail tabs. A product code
' typed in txt_Produto is checked against active materials for the current branch. When a product
' is found, the grid for the selected tab is loaded and nav_Bar is pointed at that tab's binding
' source. Tabs are chosen by their visible caption, so each caption must match the strings in the
' Select Case blocks exactly. The Similares and Agregados tabs need rows in dgv_Estoque and the
' product codes that dgv_Estoque_Click copies from the current row.
Imports ADODB
Imports System.ComponentModel
Imports System.Windows.Forms.ToolStripItem
Imports System.Data.SqlClient

Partial Public Class frm_Consulta_Estoque
    Inherits System.Windows.Forms.Form

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' SendKeys needs a named key wrapped in braces, so clicking the button acts the same
            ' as pressing the key configured in Variaveis.Cd_Sair.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As Exception
            ' Every handler reports errors the same way: the exception text plus the running
            ' method's name, found by reflection, and the form name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub btn_Limpar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Limpar.Click
        Try
            ' Type_Cast receives the whole form, so the reset covers the form itself rather than
            ' one control.
            Type_Cast(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Produto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub


    Private Sub txt_Produto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub


    Private Sub txt_Produto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' The lookup key opens the product search, but the method does not return afterwards,
            ' so the paging checks below still run on the same key event.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If

            Dim NumeroPesquisa As Long = 0

            ' PageDown and PageUp page through product codes by one, and only when the box holds a
            ' number of at least 1. For example, "10" with PageDown becomes "11", and "1" with
            ' PageUp becomes "0".
            If IsNumeric(txt_Produto.Text) Then
                If e.KeyCode = Keys.PageDown Then
                    NumeroPesquisa = CLng(txt_Produto.Text)
                    If NumeroPesquisa >= 1 Then
                        NumeroPesquisa += 1
                        txt_Produto.Text = NumeroPesquisa

                        ' The validation handler is called directly so the new code is looked up
                        ' and the current tab is reloaded, just as when focus leaves the box.
                        ' Get_Estoque then runs whatever tab is selected.
                        txt_Produto_Validating(Me, New CancelEventArgs)

                        Get_Estoque()
                    End If
                End If

                If e.KeyCode = Keys.PageUp Then
                    NumeroPesquisa = CLng(txt_Produto.Text)
                    If NumeroPesquisa >= 1 Then
                        NumeroPesquisa -= 1
                        txt_Produto.Text = NumeroPesquisa

                        txt_Produto_Validating(Me, New CancelEventArgs)

                        Get_Estoque()
                    End If
                End If
            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Produto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        Try
            ' Each typed character passes through Letras, and the character it returns replaces
            ' the one typed.
            e.KeyChar = Letras(e.KeyChar, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            Dim Rst_Pesq As Recordset

            ' When the box holds the text kept in Variaveis.txt_DescCampo, no lookup is done and
            ' no error is cleared.
            If txt_Produto.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' An empty or blank code is not an error: it clears the description and any error
            ' icon.
            If txt_Produto.Text.Trim.Equals("") Then
                lbl_Produto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            Else
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                ' DoEvents lets the status bar paint the waiting message before the blocking query
                ' runs.
                Application.DoEvents()
                ' Only active materials are selected. A null or empty CD_FILIAL_MATERIAL means the
                ' material belongs to every branch. Otherwise the list has its spaces removed and
                ' is wrapped in semicolons, so branch 5 matches "1; 5" (";1;5;" contains ";5;")
                ' but not "15". When service stock is not controlled, services are left out with
                ' X_SERVICO = 0.
                Dim StrSql As String = String.Format("SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, AL_IPI FROM DBO.SEL_MATERIAIS WHERE (X_ATIVO = 1) And (CD_FILIAL_MATERIAL Is NULL Or CD_FILIAL_MATERIAL = '' OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;{0};%') {1}", Variaveis.Codigo_Filial, IIf(Variaveis.X_Controlar_Estoque_Servicos, "", "AND (X_SERVICO = 0)"))

                Try
                    ' When ObterProduto throws, Rst_Pesq keeps no recordset and the loading block
                    ' below is skipped.
                    Rst_Pesq = ObterProduto(StrSql, txt_Produto.Text, Variaveis.X_Controlar_Estoque_Servicos, False)
                Catch ex As ProdutoNaoRetornadoException
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, ex.Message, ErrorIconAlignment.MiddleLeft)
                    ' Cancelling the validation keeps focus in the box. Text that is not numeric
                    ' is wiped, while a numeric code stays so the user can correct it.
                    e.Cancel = True

                    If Not IsNumeric(txt_Produto.Text) Then
                        txt_Produto.Text = ""
                    End If
                End Try

                If Not IsNothing(Rst_Pesq) Then

                    With Rst_Pesq
                        ' The box is overwritten with the stored CD_MATERIAL, so whatever text was
                        ' used for the search is replaced by the real code.
                        txt_Produto.Text = .Fields!CD_MATERIAL.Value
                        lbl_Produto.Text = .Fields!DS_MATERIAL.Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                        Select Case tab_Principal.SelectedTab.Text
                            Case "Similares"
                                ' Similares and Agregados work from the product picked in
                                ' dgv_Estoque. Without rows the form goes back to the first tab,
                                ' and the recordset is closed here because Exit Sub skips the
                                ' Close at the end of the With block.
                                If dgv_Estoque.RowCount > 0 Then
                                    Get_Estoque_Generico()
                                    Me.nav_Bar.BindingSource = Bs_Estoque_Generico
                                Else
                                    tab_Principal.SelectedIndex = 0
                                    .Close()
                                    Exit Sub
                                End If
                            Case "Agregados"
                                If dgv_Estoque.RowCount > 0 Then
                                    Get_Estoque_Agregados()
                                    Me.nav_Bar.BindingSource = Bs_Estoque_Agregado
                                Else
                                    tab_Principal.SelectedIndex = 0
                                    .Close()
                                    Exit Sub
                                End If
                            Case "Estoque"
                                ' On the Estoque tab the data is loaded before nav_Bar is rebound,
                                ' while most of the later tabs rebind first and load afterwards.
                                Get_Estoque()
                                Me.nav_Bar.BindingSource = Bs_Estoque_Filiais
                            Case "Séries"
                                Get_Estoque_Series()
                                Me.nav_Bar.BindingSource = Bs_Estoque_Series
                            Case "Lotes"
                                Me.nav_Bar.BindingSource = Bs_Estoque_Lotes
                                Get_Estoque_Lotes()
                            Case "Localização Estoque"
                                Me.nav_Bar.BindingSource = Bs_Localizacao_Estoque_Filial
                                Get_Estoque_Localizacao_Filial()
                            Case "Códigos de Identificação"
                                Me.nav_Bar.BindingSource = Bs_Codigos_Identificacao
                                Get_Estoque_Codigos_Identificacao()
                            Case "Almoxarifado"
                                Me.nav_Bar.BindingSource = Bs_Estoque_Almoxarifado
                                Get_Estoque_Almoxarifado()
                            Case "Tabela de Preço"
                                Me.nav_Bar.BindingSource = Bs_Pesquisa_Tabela_Preco
                                Get_Tabela_Preco()
                            Case "Valor Venda/Indíce Fr. Pagto."
                                Me.nav_Bar.BindingSource = Bs_VlVenda_Indice_FrPagto
                                Get_Valor_Indice_Forma_Pagamento()
                            Case "Ordens de Compra"
                                Me.nav_Bar.BindingSource = Bs_OrdensdeCompra
                                Get_Ordens_Compra()
                        End Select

                        ' The recordset is closed after the tab grid has been loaded.
                        .Close()
                    End With
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub btn_Produto_Click(sender As System.Object, e As System.EventArgs) Handles btn_Produto.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_CodBarras_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CodBarras.GotFocus
        ComFocus(Me, txt_CodBarras, "Código de Barras do Material.", 0)
    End Sub


    Private Sub txt_CodBarras_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodBarras.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub


    Private Sub txt_CodBarras_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CodBarras.LostFocus
        SemFocus(Me, txt_CodBarras, 1)
    End Sub


    Private Sub txt_CodIdentificacao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CodIdentificacao.GotFocus
        ComFocus(Me, txt_CodIdentificacao, "Código de Identificação do Material.", 0)
    End Sub


    Private Sub txt_CodIdentificacao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodIdentificacao.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub


    Private Sub txt_CodIdentificacao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CodIdentificacao.LostFocus
        SemFocus(Me, txt_CodIdentificacao, 1)
    End Sub


    Private Sub btn_Cotacao_Compra_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cotacao_Compra.Click
        CentraMDIFilho(frm_Principal, frm_Compras_Cotacao, 0)
    End Sub


    Private Sub dgv_Estoque_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Estoque.CellClick
        ' A cell click refreshes the totals and the characteristics for the row that was clicked.
        Get_Estoque_Total()
        Get_Estoque_Caracteristicas()
    End Sub


    Private Sub dgv_Estoque_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgv_Estoque.CellFormatting
        ' The status icon is chosen in the formatting event. Stock above zero and above the
        ' minimum shows green. Stock above zero but at or below the minimum shows yellow. Zero or
        ' negative stock shows red. For example, stock 5 with minimum 5 gives yellow, and stock 0
        ' gives red.
        If dgv_Estoque.Columns(e.ColumnIndex).Name = "DS_IMAGEM_ESTOQUE" Then
            If CDbl(dgv_Estoque.Rows(e.RowIndex).Cells("NR_ESTOQUE").Value) > 0 Then
                If CDbl(dgv_Estoque.Rows(e.RowIndex).Cells("NR_ESTOQUE").Value) > CDbl(dgv_Estoque.Rows(e.RowIndex).Cells("NR_ESTOQUE_MINIMO").Value) Then
                    dgv_Estoque.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE").Value = img_Estoque_Green
                Else
                    dgv_Estoque.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE").Value = img_Estoque_Yellow
                End If
            Else
                dgv_Estoque.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE").Value = img_Estoque_Red
            End If
        End If

        ' Rows whose item type is "07" get the Cor background and a use/consumption tooltip, but
        ' only while the identification column is visible. Any error here is swallowed so that
        ' formatting carries on.
        Try
            If dgv_Estoque.Columns("CD_IDENTIFICACAO_ESTQOUE").Visible AndAlso
                dgv_Estoque.Rows(e.RowIndex).Cells("CD_TIPO_ITEM_ESTOQUE").Value = "07" Then

                dgv_Estoque.Rows(e.RowIndex).DefaultCellStyle.BackColor = Cor
                dgv_Estoque.Rows(e.RowIndex).Cells("CD_IDENTIFICACAO_ESTQOUE").ToolTipText = "PRODUTO DE USO/CONSUMO"
            End If

        Catch
        End Try
    End Sub


    Private Sub dgv_Estoque_Totais_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgv_Estoque_Totais.CellFormatting
        ' The totals grid has only two states: green for a total above zero, red otherwise.
        If dgv_Estoque_Totais.Columns(e.ColumnIndex).Name = "DS_IMAGEM_ESTOQUE_TOTAL" Then
            If CDbl(dgv_Estoque_Totais.Rows(e.RowIndex).Cells("NR_ESTOQUE_TOTAL").Value) > 0 Then
                dgv_Estoque_Totais.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE_TOTAL").Value = img_Estoque_Green
            Else
                dgv_Estoque_Totais.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE_TOTAL").Value = img_Estoque_Red
            End If
        End If
    End Sub


    Private Sub dgv_Estoque_Click(sender As Object, e As System.EventArgs) Handles dgv_Estoque.Click
        ' Both codes come from the same CD_MATERIAL cell; the similar and aggregate tabs read them
        ' later. An empty grid resets both codes to 0.
        If dgv_Estoque.RowCount > 0 Then
            Cod_Produto_Generico = dgv_Estoque.CurrentRow.Cells("CD_MATERIAL").Value
            Cod_Produto_Agregado = dgv_Estoque.CurrentRow.Cells("CD_MATERIAL").Value
        Else
            Cod_Produto_Generico = 0
            Cod_Produto_Agregado = 0
        End If
    End Sub


    Private Sub dgv_Pesquisa_Foto_Click(sender As Object, e As System.EventArgs) Handles dgv_Pesquisa_Foto.Click
        Carregar_Foto()
    End Sub


    Private Sub tab_Principal_Click(sender As Object, e As System.EventArgs) Handles tab_Principal.Click
        Try
            ' The payment-method panel is hidden first, and only the "Valor Venda/Indíce Fr.
            ' Pagto." case shows it again.
            Me.pnl_FrPagto.Visible = False

            Select Case tab_Principal.SelectedTab.Text
                Case "Similares"
                    ' Without a selected stock row these tabs cannot load, so the form goes back
                    ' to the first tab and returns before the print buttons are updated.
                    If dgv_Estoque.RowCount > 0 Then
                        Get_Estoque_Generico()
                    Else
                        tab_Principal.SelectedIndex = 0
                        Exit Sub
                    End If
                Case "Agregados"
                    If dgv_Estoque.RowCount > 0 Then
                        Get_Estoque_Agregados()
                    Else
                        tab_Principal.SelectedIndex = 0
                        Exit Sub
                    End If
                Case "Estoque"
                    ' The Estoque tab only rebinds the navigator and does not reload, because its
                    ' grid was filled during product validation.
                    Me.nav_Bar.BindingSource = Bs_Estoque_Filiais
                Case "Séries"
                    Me.nav_Bar.BindingSource = Bs_Estoque_Series
                    Get_Estoque_Series()
                Case "Lotes"
                    Me.nav_Bar.BindingSource = Bs_Estoque_Lotes
                    Get_Estoque_Lotes()
                Case "Localização Estoque"
                    Me.nav_Bar.BindingSource = Bs_Localizacao_Estoque_Filial
                    Get_Estoque_Localizacao_Filial()
                Case "Códigos de Identificação"
                    Me.nav_Bar.BindingSource = Bs_Codigos_Identificacao
                    Get_Estoque_Codigos_Identificacao()
                Case "Almoxarifado"
                    Me.nav_Bar.BindingSource = Bs_Estoque_Almoxarifado
                    Get_Estoque_Almoxarifado()
                Case "Tabela de Preço"
                    Me.nav_Bar.BindingSource = Bs_Pesquisa_Tabela_Preco
                    Get_Tabela_Preco()
                Case "Exibir Imagem/Foto"
                    ' When no photo has been loaded yet, the product code and description are
                    ' copied from the current stock row before Get_Foto runs.
                    If Me.dgv_Pesquisa_Foto.RowCount <= 0 Then
                        If Me.dgv_Estoque.RowCount > 0 Then
                            Me.txt_Produto.Text = dgv_Estoque.CurrentRow.Cells("CD_MATERIAL").Value
                            Me.lbl_Produto.Text = dgv_Estoque.CurrentRow.Cells("DS_MATERIAL").Value
                        End If
                    End If
                    Get_Foto()
                Case "Valor Venda/Indíce Fr. Pagto."
                    Me.nav_Bar.BindingSource = Bs_VlVenda_Indice_FrPagto
                    Me.pnl_FrPagto.Visible = True
                    Me.Label19.Visible = True
                    Me.txt_FrPagto.Visible = True
                    Me.btn_FrPagto.Visible = True
                    Me.lbl_FrPagto.Visible = True

                Case "Ordens de Compra"
                    Me.nav_Bar.BindingSource = Bs_OrdensdeCompra
                    Me.pnl_FrPagto.Visible = False
                    Me.Label19.Visible = False
                    Me.txt_FrPagto.Visible = False
                    Me.btn_FrPagto.Visible = False
                    Me.lbl_FrPagto.Visible = False
            End Select

            ' The print buttons are updated after each tab change, except on the early returns
            ' above.
            Call Habilita_Impressao()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Habilita_Impressao()
        Try
            ' Both print buttons are enabled only on the Estoque tab. Séries allows printing of
            ' searched items only, and every other tab disables both buttons.
            Select Case tab_Principal.SelectedTab.Text
                Case "Estoque"
                    Me.btn_Imprimir_Pesquisados.Enabled = True
                    Me.btn_Imprimir_Selecionados.Enabled = True
                Case "Séries"
                    Me.btn_Imprimir_Pesquisados.Enabled = True
                    Me.btn_Imprimir_Selecionados.Enabled = False
                Case Else
                    Me.btn_Imprimir_Pesquisados.Enabled = False
                    Me.btn_Imprimir_Selecionados.Enabled = False

            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Grupo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Grupo.GotFocus
        ComFocus(Me, txt_Grupo, "Código do Grupo.", 1)
    End Sub


    Private Sub txt_Grupo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Grupo.LostFocus
        SemFocus(Me, txt_Grupo, 1)
    End Sub


    Private Sub txt_Grupo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress
        ' The key character goes through Numeros as its numeric code, and the result is turned
        ' back into the character that is kept.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub


    Private Sub txt_Grupo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo.KeyDown
        Try
            ' The configured lookup key opens the group search.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Grupo_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Grupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        Try
            If txt_Grupo.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' The query below runs only when the text is numeric. Empty or other text clears the
            ' description and the error icon.
            If IsNumeric(txt_Grupo.Text) Then
                Dim Rst_Pesq As Recordset
                Dim StrSql As String

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                Application.DoEvents()
                Rst_Pesq = New Recordset

                With Rst_Pesq
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is set so that RecordCount gives the real number of
                    ' rows read.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The group code is placed straight into the SQL text, so the numeric check
                    ' above controls what can reach this query.
                    StrSql = "SELECT CD_GRUPO, DS_GRUPO FROM DBO.TBL_MATERIAIS_GRUPO WHERE CD_GRUPO = " & txt_Grupo.Text & " AND (X_ATIVO = 1)"

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesq, StrSql)

                    StrSql = String.Empty

                    ' An unknown or inactive group cancels the validation, which keeps focus in
                    ' the box and shows an error icon.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Grupo.Text = .Fields!DS_GRUPO.Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

            Else
                lbl_Grupo.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
