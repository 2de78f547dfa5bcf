' Lets the user link each product row of the current user's markup maintenance temp table to one
' or more catalogue materials, then saves those links back. On Shown the form reads a system
' setting and fills the top grid from TMP_MANUTENCAO_MARKUP. Each selection change or content
' click there runs Get_Material_Cadastro, which searches SEL_MATERIAIS and, through Get_Estoque
' and Get_Estoque_Total, shows the chosen material's stock per branch and in total. Links live
' only in the grid's CD_MATERIAL_VINCULADO cells, as semicolon-separated codes, until cmd_Calcular
' writes every row back with an UPDATE and closes the form. The Ds_Estoque_Filiais field is
' replaced by both the material search and the stock lookup, and the globals frm_Nome and
' frm_Chamou are shared with other forms and cleared on close.
Imports Mivorio.Empresarial.Utilitarios
Public Class frm_Compras_Markup_Vincular_Produtos_Semelhantes

    ''' <summary>
    ''' Traffic-light icons for the stock grids. They are created once in Load, read by both
    ''' CellFormatting handlers for every formatted cell, and set to Nothing on close.
    ''' </summary>
    Private img_Estoque_Green As Image
    Private img_Estoque_Yellow As Image
    Private img_Estoque_Red As Image
    ''' <summary>
    ''' Set once in Shown from the system setting. When True, an identification-code search in
    ''' Get_Material_Cadastro also appends the text returned by Get_Materiais_Codigo_Identificacao.
    ''' </summary>
    Private X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    ''' <summary>
    ''' Holds whichever DataSet was loaded last. Get_Material_Cadastro puts the material search
    ''' here, and Get_Estoque then replaces it with the per-branch stock. The products grid keeps
    ''' its rows because its BindingSource still refers to the earlier DataSet.
    ''' </summary>
    Private Ds_Estoque_Filiais As New DataSet
    ''' <summary>
    ''' Single-row result of the summed stock query, rebuilt on each call to Get_Estoque_Total.
    ''' </summary>
    Private Ds_Estoque_Filiais_Total As New DataSet

    ''' <summary>
    ''' Resets the globals frm_Nome and frm_Chamou, which the menu handlers below set before opening
    ''' other forms and which Pesquisar may fill, back to empty.
    ''' </summary>
    Private Sub frm_Compras_Markup_Vincular_Produtos_Semelhantes_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            frm_Nome = String.Empty
            frm_Chamou = String.Empty
            Me.img_Estoque_Green = Nothing
            Me.img_Estoque_Yellow = Nothing
            Me.img_Estoque_Red = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Closes only on the configured exit key pressed without Shift; btn_Sair sends that same key
    ''' through SendKeys.
    ''' </summary>
    Private Sub frm_Compras_Markup_Vincular_Produtos_Semelhantes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Enter (code 13) is handed to Enter_Tab, and Escape (code 27) closes the form whatever the
    ''' configured exit key is.
    ''' </summary>
    Private Sub frm_Compras_Markup_Vincular_Produtos_Semelhantes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Select Case Asc(e.KeyChar)
                Case 13
                    Call Enter_Tab(Me, e)
                Case 27
                    Me.Close()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Alinha_Header turns off AutoGenerateColumns before any DataSource is set in Shown, so the
    ''' grids show only their designer columns. cmb_Campos starts at index 0, which both search
    ''' builders map to DS_MATERIAL.
    ''' </summary>
    Private Sub frm_Compras_Markup_Vincular_Produtos_Semelhantes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call Alinha_Header()
            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, Me.Nav_Bar)

            Call Carrega_Configuracoes_Formulario(Me)

            ' The three bitmaps are built here from resource streams embedded in the assembly and
            ' reused for every stock cell, not loaded per row.
            Me.img_Estoque_Green = New Bitmap(Funcoes.GetEmbeddedResourceStream("dalroLor.green.png"))
            Me.img_Estoque_Yellow = New Bitmap(Funcoes.GetEmbeddedResourceStream("dalroLor.yellow.png"))
            Me.img_Estoque_Red = New Bitmap(Funcoes.GetEmbeddedResourceStream("dalroLor.red.png"))

            Me.cmb_Campos.SelectedIndex = 0

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Runs after Load, once the form is visible. The setting is read before Pesquisar, so the flag
    ''' is already in place when binding the NFe grid leads through SelectionChanged to a material
    ''' search.
    ''' </summary>
    Private Sub frm_Compras_Markup_Vincular_Produtos_Semelhantes_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Dim Ds_Configuracoes_Padrao_Sistema As New DataSet

            Ds_Configuracoes_Padrao_Sistema = Get_Configuracoes_Padrao_Sistema()

            ' Both checks cover a missing table and an empty configuration result; in either case
            ' the flag keeps its default of False.
            If Ds_Configuracoes_Padrao_Sistema.Tables.Count > 0 Then
                If Ds_Configuracoes_Padrao_Sistema.Tables(0).Rows.Count > 0 Then
                    ' The setting is read as text and converted to Boolean. "True", "False" or a
                    ' number convert, and a null gives "", which leaves the setting False.
                    If Ds_Configuracoes_Padrao_Sistema.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString <> "" Then
                        X_Pesquisa_Cod_Identificacao_Vinculado = Ds_Configuracoes_Padrao_Sistema.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                    End If
                End If
            End If

            Call Pesquisar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Header alignment is looked up by column name, so every name must exist on its grid. A
    ''' missing name throws on HeaderCell, and the remaining lines, including the
    ''' AutoGenerateColumns settings, are then skipped.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            Me.dgv_NFe.Columns("CD_MATERIAL_NFE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Produtos.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Estoque.Columns("NR_ESTOQUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Estoque.Columns("NR_ESTOQUE_DISPONIVEL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Estoque_Totais.Columns("NR_ESTOQUE_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Estoque_Totais.Columns("NR_ESTOQUE_DISPONIVEL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With auto generation off, each grid shows only its designed columns, however many
            ' fields the queries return.
            Me.dgv_NFe.AutoGenerateColumns = False
            Me.dgv_Estoque.AutoGenerateColumns = False
            Me.dgv_Produtos.AutoGenerateColumns = False
            Me.dgv_Estoque_Totais.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The navigation bar shares the main form's image list, so its icon indexes refer to that
    ''' list.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.Nav_Bar.ImageList = frm_Principal.img_Menus

            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the top grid with rows of TMP_MANUTENCAO_MARKUP that belong to the user in
    ''' Codigo_Usuario and have a material code. When there is search text, it narrows the one field
    ''' chosen by cmb_Campos. Here cmb_Metodo index 1 gives a starts-with pattern and any other
    ''' index a contains pattern. The filter then passes through Monta_Filtro_Like (index 1 only)
    ''' and Filtro_Binding_Source_Pesquisa before it is placed inside the WHERE clause.
    ''' </summary>
    Private Sub Pesquisar()
        Try
            Dim _Filtro_NFe_Fornecedor As String
            Dim Ds_NFe As New DataSet
            Dim Bs_NFe As New BindingSource


            Dim X_Filtro_Descricao As String

            ' When frm_Chamou is empty it takes the current value of frm_Nome; FormClosed clears
            ' both again.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            ' The base filter always applies: blank material codes are excluded, and
            ' Codigo_Usuario is concatenated unquoted, as a number.
            _Filtro_NFe_Fornecedor = "(CD_MATERIAL <> '') AND (CD_USUARIO = " & Codigo_Usuario & ")"

            If Trim(Me.txt_Texto.Text) <> "" Then
                ' Single quotes are doubled so the text stays inside the SQL literal; typing
                ' D'AGUA gives D''AGUA in the LIKE pattern.
                Dim X_Texto_Pesquisa As String = Replace(Me.txt_Texto.Text, "'", "''")
                ' Index to field: 0 DS_MATERIAL, 1 CD_IDENTIFICACAO, 2 DS_SUBGRUPO, 3 DS_GRUPO, 4
                ' DS_MARCA, 5 CD_CODBARRA, 6 CD_INTELIGENTE, 7 CD_MATERIAL. For example, index 4
                ' with text ABC and method 1 appends AND (DS_MARCA Like 'ABC%'), and with method 0
                ' the pattern is '%ABC%'. Any other index adds nothing and leaves only the base
                ' filter.
                Select Case Me.cmb_Campos.SelectedIndex
                    Case 0
                        If Me.cmb_Metodo.SelectedIndex = 1 Then
                            _Filtro_NFe_Fornecedor = _Filtro_NFe_Fornecedor & " AND (DS_MATERIAL Like '" & X_Texto_Pesquisa & "%')"
                        Else
                            _Filtro_NFe_Fornecedor = _Filtro_NFe_Fornecedor & " AND (DS_MATERIAL Like '%" & X_Texto_Pesquisa & "%')"
                        End If
                    Case 1
                        If Me.cmb_Metodo.SelectedIndex = 1 Then
                            _Filtro_NFe_Fornecedor = _Filtro_NFe_Fornecedor & " AND (CD_IDENTIFICACAO Like '" & X_Texto_Pesquisa & "%')"
                        Else
                            _Filtro_NFe_Fornecedor = _Filtro_NFe_Fornecedor & " AND (CD_IDENTIFICACAO Like '%" & X_Texto_Pesquisa & "%')"
                        End If
                    Case 2
                        If Me.cmb_Metodo.SelectedIndex = 1 Then
                            _Filtro_NFe_Fornecedor = _Filtro_NFe_Fornecedor & " AND (DS_SUBGRUPO Like '" & X_Texto_Pesquisa & "%')"
                        Else
                            _Filtro_NFe_Fornecedor = _Filtro_NFe_Fornecedor & " AND (DS_SUBGRUPO Like '%" & X_Texto_Pesquisa & "%')"
                        End If
                    Case 3
                        If Me.cmb_Metodo.SelectedIndex = 1 Then
                            _Filtro_NFe_Fornecedor = _Filtro_NFe_Fornecedor & " AND (DS_GRUPO Like '" & X_Texto_Pesquisa & "%')"
                        Else
                            _Filtro_NFe_Fornecedor = _Filtro_NFe_Fornecedor & " AND (DS_GRUPO Like '%" & X_Texto_Pesquisa & "%')"
                        End If
                    Case 4
                        If Me.cmb_Metodo.SelectedIndex = 1 Then
                            _Filtro_NFe_Fornecedor = _Filtro_NFe_Fornecedor & " AND (DS_MARCA Like '" & X_Texto_Pesquisa & "%')"
                        Else
                            _Filtro_NFe_Fornecedor = _Filtro_NFe_Fornecedor & " AND (DS_MARCA Like '%" & X_Texto_Pesquisa & "%')"
                        End If
                    Case 5
                        If Me.cmb_Metodo.SelectedIndex = 1 Then
                            _Filtro_NFe_Fornecedor = _Filtro_NFe_Fornecedor & " AND (CD_CODBARRA Like '" & X_Texto_Pesquisa & "%')"
                        Else
                            _Filtro_NFe_Fornecedor = _Filtro_NFe_Fornecedor & " AND (CD_CODBARRA Like '%" & X_Texto_Pesquisa & "%')"
                        End If
                    Case 6
                        If Me.cmb_Metodo.SelectedIndex = 1 Then
                            _Filtro_NFe_Fornecedor = _Filtro_NFe_Fornecedor & " AND (CD_INTELIGENTE Like '" & X_Texto_Pesquisa & "%')"
                        Else
                            _Filtro_NFe_Fornecedor = _Filtro_NFe_Fornecedor & " AND (CD_INTELIGENTE Like '%" & X_Texto_Pesquisa & "%')"
                        End If
                    Case 7
                        If Me.cmb_Metodo.SelectedIndex = 1 Then
                            _Filtro_NFe_Fornecedor = _Filtro_NFe_Fornecedor & " AND (CD_MATERIAL Like '" & X_Texto_Pesquisa & "%')"
                        Else
                            _Filtro_NFe_Fornecedor = _Filtro_NFe_Fornecedor & " AND (CD_MATERIAL Like '%" & X_Texto_Pesquisa & "%')"
                        End If
                End Select
            End If
            ' Monta_Filtro_Like is given the whole filter and the text box, only for method index
            ' 1 and only after the field clause has been added.
            If cmb_Metodo.SelectedIndex = 1 Then
                _Filtro_NFe_Fornecedor = Monta_Filtro_Like(_Filtro_NFe_Fornecedor, Me.txt_Texto)
            End If
            _Filtro_NFe_Fornecedor = Filtro_Binding_Source_Pesquisa(_Filtro_NFe_Fornecedor)

            ' BTN_LIMPAR_VINCULADO is the constant text Limpar on every row, under the same name
            ' as the clear-button column that dgv_NFe_CellContentClick tests. CD_ID is kept so
            ' that cmd_Calcular can address each row in its UPDATE.
            Dim _Pesquisa_NFe_Fornecedor As String = "SELECT CD_ID, CD_ENTRADA, CD_MATERIAL, DS_MATERIAL, VL_CUSTO_OPERACAO, VL_CUSTO_FINAL, VL_CUSTO_MEDIO, NR_ESTOQUE_DISPONIVEL, VL_VENDA, VL_MINIMO_VENDA, VL_ULTIMA_VENDA, VL_MARKUP, DS_REGRA_MARKUP, X_ATUALIZA_TBL_PRECO, X_EDITOU, VL_ATUAL_VENDA, CD_ITEM, CD_ENTRADA, DS_REGRA_MARKUP_MINIMO, CD_MATERIAL_VINCULADO, 'Limpar' AS BTN_LIMPAR_VINCULADO FROM DBO.TMP_MANUTENCAO_MARKUP WHERE (" & _Filtro_NFe_Fornecedor & ") ORDER BY CD_MATERIAL"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            ' DoEvents lets the status bar repaint before the blocking query runs.
            Application.DoEvents()

            Call Loading_Inicia()
            ' Set_Data_Pesquisa fills Ds_NFe under the table name TMP_MANUTENCAO_MARKUP, which the
            ' next lines look up by that name.
            Set_Data_Pesquisa(_Pesquisa_NFe_Fornecedor, Ds_NFe, "TMP_MANUTENCAO_MARKUP")

            Bs_NFe.DataSource = Ds_NFe
            Bs_NFe.DataMember = Ds_NFe.Tables("TMP_MANUTENCAO_MARKUP").TableName
            dgv_NFe.DataSource = Bs_NFe

            ' An empty result only shows a message. The grid is still bound, but no material
            ' search follows, because SelectionChanged needs at least one row.
            If Me.dgv_NFe.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                Me.dgv_NFe.Focus()
            End If

            Call Loading_Fim()

            _Filtro_NFe_Fornecedor = String.Empty
            X_Filtro_Descricao = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Searches the active catalogue materials in SEL_MATERIAIS for the products grid. With search
    ''' text it filters the field chosen by cmb_Campos; without it, it matches any material whose
    ''' description contains the current NFe row's description. Here cmb_Metodo index 0 gives
    ''' starts-with and any other index gives contains. When at least one material is found,
    ''' Get_Estoque loads the stock of the products grid's current row.
    ''' </summary>
    Private Sub Get_Material_Cadastro()
        Try
            Dim X_Filtro_Codigo_Material As String
            Dim X_Filtro_NCM As String

            Dim Bs_Estoque_Produto As BindingSource
            Dim X_Posicao_Pesquisa As Integer


            ' Nothing happens without NFe rows, since the branch without search text reads
            ' dgv_NFe.CurrentRow.
            If Me.dgv_NFe.RowCount > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque do Material."
                Application.DoEvents()

                X_Filtro_Codigo_Material = ""

                If Trim(Me.txt_Texto.Text) <> "" Then
                    Dim X_Texto_Pesquisa As String = Replace(Me.txt_Texto.Text, "'", "''")
                    X_Posicao_Pesquisa = Me.cmb_Campos.SelectedIndex
                    Select Case X_Posicao_Pesquisa
                        Case 0
                            If Me.cmb_Metodo.SelectedIndex = 0 Then
                                X_Filtro_Codigo_Material = "(DS_MATERIAL Like '" & X_Texto_Pesquisa & "%')"
                            Else
                                X_Filtro_Codigo_Material = "(DS_MATERIAL Like '%" & X_Texto_Pesquisa & "%')"
                            End If

                        Case 1
                            ' True only for the contains method. It is passed to
                            ' Get_Materiais_Codigo_Identificacao together with the raw text, whose
                            ' quotes are not doubled.
                            Dim X_Filtro_Codigo_Identificacao As Boolean = False

                            If Me.cmb_Metodo.SelectedIndex = 0 Then
                                X_Filtro_Codigo_Material = "(CD_IDENTIFICACAO Like '" & X_Texto_Pesquisa & "%')"
                                X_Filtro_Codigo_Identificacao = False
                            Else
                                X_Filtro_Codigo_Material = "(CD_IDENTIFICACAO Like '%" & X_Texto_Pesquisa & "%')"
                                X_Filtro_Codigo_Identificacao = True
                            End If

                            ' The returned text is appended straight after the identification
                            ' clause and before the active clause, so it becomes part of the WHERE
                            ' condition exactly as returned.
                            If X_Pesquisa_Cod_Identificacao_Vinculado Then
                                'Checa se tem algum item que tem o mesmo codigo de identificação (Item igual em fornecedores diferentes)

                                X_Filtro_Codigo_Material = X_Filtro_Codigo_Material & Get_Materiais_Codigo_Identificacao(Me.txt_Texto.Text, True, X_Filtro_Codigo_Identificacao)
                            End If

                        Case 2
                            If Me.cmb_Metodo.SelectedIndex = 0 Then
                                X_Filtro_Codigo_Material = "(DS_SUBGRUPO Like '" & X_Texto_Pesquisa & "%')"
                            Else
                                X_Filtro_Codigo_Material = "(DS_SUBGRUPO Like '%" & X_Texto_Pesquisa & "%')"
                            End If
                        Case 3
                            If Me.cmb_Metodo.SelectedIndex = 0 Then
                                X_Filtro_Codigo_Material = "(DS_GRUPO Like '" & X_Texto_Pesquisa & "%')"
                            Else
                                X_Filtro_Codigo_Material = "(DS_GRUPO Like '%" & X_Texto_Pesquisa & "%')"
                            End If
                        Case 4
                            If Me.cmb_Metodo.SelectedIndex = 0 Then
                                X_Filtro_Codigo_Material = "(DS_MARCA Like '" & X_Texto_Pesquisa & "%')"
                            Else
                                X_Filtro_Codigo_Material = "(DS_MARCA Like '%" & X_Texto_Pesquisa & "%')"
                            End If
                        Case 5
                            If Me.cmb_Metodo.SelectedIndex = 0 Then
                                X_Filtro_Codigo_Material = "(CD_CODBARRA Like '" & X_Texto_Pesquisa & "%')"
                            Else
                                X_Filtro_Codigo_Material = "(CD_CODBARRA Like '%" & X_Texto_Pesquisa & "%')"
                            End If
                        Case 6
                            If Me.cmb_Metodo.SelectedIndex = 0 Then
                                X_Filtro_Codigo_Material = "(CD_INTELIGENTE Like '" & X_Texto_Pesquisa & "%')"
                            Else
                                X_Filtro_Codigo_Material = "(CD_INTELIGENTE Like '%" & X_Texto_Pesquisa & "%')"
                            End If
                        Case 7
                            If Me.cmb_Metodo.SelectedIndex = 0 Then
                                X_Filtro_Codigo_Material = "(CD_MATERIAL Like '" & X_Texto_Pesquisa & "%')"
                            Else
                                X_Filtro_Codigo_Material = "(CD_MATERIAL Like '%" & X_Texto_Pesquisa & "%')"
                            End If
                    End Select
                Else
                    ' An NFe row described PARAFUSO 5MM gives (DS_MATERIAL LIKE '%PARAFUSO 5MM%').
                    ' A null description converts to an empty string and yields '%%', which
                    ' matches any non-null description.
                    X_Filtro_Codigo_Material = "(DS_MATERIAL LIKE '%" & Replace(Convert.ToString(Me.dgv_NFe.CurrentRow.Cells("DS_MATERIAL_NFE").Value), "'", "''") & "%')"
                End If

                ' Every search is limited to active materials, whichever branch built the first
                ' part of the filter.
                X_Filtro_Codigo_Material = X_Filtro_Codigo_Material & " AND (X_ATIVO = 1)"

                Bs_Estoque_Produto = New BindingSource
                ' A new DataSet replaces the field, so the previous search is dropped rather than
                ' merged; Clear then acts on a set that is already empty.
                Ds_Estoque_Filiais = New DataSet
                Ds_Estoque_Filiais.Clear()

                ' BTN_VINCULAR is the constant text Vincular under the name that
                ' dgv_Produtos_CellContentClick tests, and CD_ORIGEM is also read there.
                Set_Data_Pesquisa("SELECT CD_MATERIAL, DS_MATERIAL, CD_IDENTIFICACAO, CD_CODBARRA, DS_SUBGRUPO, DS_GRUPO, DS_MARCA, CD_NCM,  'Vincular' AS BTN_VINCULAR, CD_ORIGEM FROM DBO.SEL_MATERIAIS WHERE (" & X_Filtro_Codigo_Material & ") ORDER BY DS_MATERIAL", Ds_Estoque_Filiais, "SEL_MATERIAIS")

                Bs_Estoque_Produto.DataSource = Ds_Estoque_Filiais
                Bs_Estoque_Produto.DataMember = Ds_Estoque_Filiais.Tables(0).TableName

                ' The navigation bar and the products grid share one BindingSource, so moving with
                ' either keeps the other on the same material.
                Me.Nav_Bar.BindingSource = Bs_Estoque_Produto
                Me.dgv_Produtos.DataSource = Bs_Estoque_Produto

                ' With no match, the stock grids are not reloaded and keep the figures of the
                ' material shown before.
                If Me.dgv_Produtos.RowCount > 0 Then
                    Call Get_Estoque()
                End If

                X_Filtro_NCM = String.Empty

                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the per-branch stock of the products grid's current material from
    ''' SEL_CONSULTA_ESTOQUE_KARDEX, ranks the branches, then calls Get_Estoque_Total for the sums.
    ''' It needs dgv_Produtos to have a current row, and every caller checks that through RowCount.
    ''' </summary>
    Private Sub Get_Estoque()
        Try
            Dim X_Filtro_Codigo_Material As String
            Dim Ds_Estoque_Produtos_Filiais As New DataSet
            Dim Bs_Estoque_Produto As BindingSource
            Dim Pos_X As Integer
            Dim X_Posicao_Filial_Fornecedor As Long

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque do Material."
            Application.DoEvents()

            X_Filtro_Codigo_Material = ""

            If Me.dgv_Produtos.RowCount > 0 Then
                ' CD_MATERIAL is inserted without quotes and so is read as a number; code 1520
                ' gives (CD_MATERIAL = 1520).
                X_Filtro_Codigo_Material = "(CD_MATERIAL = " & Me.dgv_Produtos.CurrentRow.Cells("CD_MATERIAL").Value & ")"

                Bs_Estoque_Produto = New BindingSource
                Ds_Estoque_Filiais = New DataSet
                Ds_Estoque_Filiais.Clear()

                Set_Data_Pesquisa("SELECT * FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX WHERE (" & X_Filtro_Codigo_Material & ") ORDER BY CD_FILIAL", Ds_Estoque_Filiais, "SEL_CONSULTA_ESTOQUE_KARDEX")

                Bs_Estoque_Produto.DataSource = Ds_Estoque_Filiais
                Bs_Estoque_Produto.DataMember = Ds_Estoque_Filiais.Tables(0).TableName
                Me.dgv_Estoque.DataSource = Bs_Estoque_Produto

                'Reposiciona Linhas
                Pos_X = 0
                ' Counter for the remaining branches. It starts at 1 so they sort after the two
                ' negative ranks.
                X_Posicao_Filial_Fornecedor = 1

                ' Ranks are written into NR_INDICE_FILIAL and then sorted. The branch equal to
                ' Codigo_Filial gets -2, any other branch whose CNPJ text contains /0001 gets -1,
                ' and the rest get 1, 2, 3 and so on, in the order the query returned them. For
                ' example, branches 1 to 4 with Codigo_Filial 3 and /0001 on branch 1 rank 1→-1,
                ' 2→1, 3→-2 and 4→2, so they show as 3, 1, 2, 4. A single row is neither ranked
                ' nor sorted.
                If Me.dgv_Estoque.RowCount > 1 Then

                    For Pos_X = 0 To Me.dgv_Estoque.RowCount - 1
                        ' The current branch is tested first, so it ranks -2 even when its CNPJ
                        ' also contains /0001.
                        If Me.dgv_Estoque.Rows(Pos_X).Cells("CD_FILIAL").Value <> Codigo_Filial Then
                            If Me.dgv_Estoque.Rows(Pos_X).Cells("NR_CPFCNPJ_FILIAL").Value.ToString.IndexOf("/0001") >= 0 Then
                                Me.dgv_Estoque.Rows(Pos_X).Cells("NR_INDICE_FILIAL").Value = -1
                            Else
                                Me.dgv_Estoque.Rows(Pos_X).Cells("NR_INDICE_FILIAL").Value = X_Posicao_Filial_Fornecedor
                                X_Posicao_Filial_Fornecedor = X_Posicao_Filial_Fornecedor + 1
                            End If
                        Else
                            Me.dgv_Estoque.Rows(Pos_X).Cells("NR_INDICE_FILIAL").Value = -2
                        End If
                    Next

                    ' The sort reads NR_INDICE_FILIAL from the bound table, so the values written
                    ' through the cells above decide the order.
                    Bs_Estoque_Produto.Sort = "NR_INDICE_FILIAL ASC"

                End If

                ' The totals are refreshed on every call, including when the ranking was skipped.
                Call Get_Estoque_Total()
                X_Filtro_Codigo_Material = String.Empty

                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Sums every stock quantity of the products grid's current material over all branches into one
    ''' row for the totals grid. It runs after Get_Estoque has filled dgv_Estoque: it checks that
    ''' grid's rows but reads the material code from dgv_Produtos.
    ''' </summary>
    Private Sub Get_Estoque_Total()
        Try
            Dim X_Filtro_Codigo_Material As String
            Dim Rst_Venda As New ADODB.Recordset
            Dim Bs_Estoque_Produto As BindingSource

            If Me.dgv_Estoque.RowCount > 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendas do Material."
                Application.DoEvents()

                X_Filtro_Codigo_Material = ""

                ' Same filter as Get_Estoque, so the sums cover exactly the branch rows listed
                ' above them.
                X_Filtro_Codigo_Material = "(CD_MATERIAL = " & Me.dgv_Produtos.CurrentRow.Cells("CD_MATERIAL").Value & ")"

                Bs_Estoque_Produto = New BindingSource
                Ds_Estoque_Filiais_Total = New DataSet
                Ds_Estoque_Filiais_Total.Clear()

                ' Aggregates without GROUP BY return a single row. SUM over no rows would be null,
                ' but the RowCount check above means the material had at least one branch row.
                Set_Data_Pesquisa("SELECT SUM(NR_ESTOQUE) AS NR_ESTOQUE, SUM(NR_ESTOQUE_DISPONIVEL) AS NR_ESTOQUE_DISPONIVEL, SUM(NR_QUANTIDADE_TRANSFERENCIA) AS NR_QUANTIDADE_TRANSFERENCIA, SUM(NR_QUANTIDADE_PEDIDOS) AS NR_QUANTIDADE_PEDIDOS, SUM(NR_QUANTIDADE_ORDEM_SERVICO) AS NR_QUANTIDADE_ORDEM_SERVICO, SUM(NR_QUANTIDADE_PRE_VENDA) AS NR_QUANTIDADE_PRE_VENDA, SUM(NR_QUANTIDADE_REQUISICAO) AS NR_QUANTIDADE_REQUISICAO, SUM(NR_QUANTIDADE_ORCAMENTO) AS NR_QUANTIDADE_ORCAMENTO, SUM(NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO) AS NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO, SUM(NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO) AS NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO, SUM(NR_QUANTIDADE_ORDEM_COMPRA) AS NR_QUANTIDADE_ORDEM_COMPRA, SUM(NR_ESTOQUE_RESERVADO) AS NR_ESTOQUE_RESERVADO FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX WHERE (" & X_Filtro_Codigo_Material & ")", Ds_Estoque_Filiais_Total, "SEL_CONSULTA_ESTOQUE_KARDEX")

                Bs_Estoque_Produto.DataSource = Ds_Estoque_Filiais_Total
                Bs_Estoque_Produto.DataMember = Ds_Estoque_Filiais_Total.Tables(0).TableName

                Me.dgv_Estoque_Totais.DataSource = Bs_Estoque_Produto

                X_Filtro_Codigo_Material = String.Empty

                frm_Principal.st_Status.Text = "Pronto."

                ' The spacer column X_BARRA_VERTICAL on the totals grid is shown only while the
                ' branch grid's vertical scrollbar is visible. That scrollbar is found among the
                ' grid's child controls.
                If Me.dgv_Estoque.Controls.OfType(Of VScrollBar).First.Visible Then
                    Me.dgv_Estoque_Totais.Columns("X_BARRA_VERTICAL").Visible = True
                Else
                    Me.dgv_Estoque_Totais.Columns("X_BARRA_VERTICAL").Visible = False
                End If

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the key configured as Cd_Sair, as if the user had pressed it.
    ''' </summary>
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the links with one UPDATE per NFe grid row, setting CD_MATERIAL_VINCULADO on the
    ''' temp-table row with the same CD_ID, then closes the form. Only rows present in the grid are
    ''' written. Links edited in the grid are lost when the form closes any other way.
    ''' </summary>
    Private Sub cmd_Calcular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Calcular.Click
        Try
            Dim X_Contador_NFe As Long

            frm_Principal.st_Status.Text = "Aguarde... Verificando CNPJ do Fornecedor."
            Application.DoEvents()

            For X_Contador_NFe = 0 To Me.dgv_NFe.RowCount - 1
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Código Vinculado."
                Application.DoEvents()

                ' Convert.ToString turns a cleared (DBNull) link into an empty string, so cleared
                ' rows are stored as '' and not as NULL; quotes are doubled as elsewhere. A
                ' failure stops the loop with the earlier rows already updated and leaves the form
                ' open.
                CnBanco.Execute("UPDATE DBO.TMP_MANUTENCAO_MARKUP SET CD_MATERIAL_VINCULADO = '" & Replace(Convert.ToString(Me.dgv_NFe.Rows(X_Contador_NFe).Cells("CD_MATERIAL_VINCULADO").Value), "'", "''") & "' WHERE CD_ID = " & Me.dgv_NFe.Rows(X_Contador_NFe).Cells("CD_ID").Value)
            Next

            Me.Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Any click on a product, not only on its content, reloads the branch and total stock for the
    ''' product that is now current.
    ''' </summary>
    Private Sub dgv_Produtos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Produtos.CellClick
        Try
            If Me.dgv_Produtos.RowCount > 0 Then
                Call Get_Estoque()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Links the current product to every selected NFe row, not only the current one. A null or
    ''' empty link takes the product code, and an existing link gets ;code appended: link 1520 plus
    ''' product 1733 gives 1520;1733. Duplicates are not checked, so linking 1733 twice gives
    ''' 1733;1733. Changes stay in the grid until cmd_Calcular saves them.
    ''' </summary>
    Private Sub dgv_Produtos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Produtos.CellContentClick
        If Me.dgv_Produtos.RowCount > 0 Then
            Try
                If Me.dgv_Produtos.Columns.Item(e.ColumnIndex).Name = "BTN_VINCULAR" Then
                    For Contador As Long = 0 To Me.dgv_NFe.RowCount - 1
                        If Me.dgv_NFe.Rows(Contador).Selected Then
                            Dim _Codigo_Material_Selecao As String = Me.dgv_Produtos.CurrentRow.Cells("DS_MATERIAL").Value
                            Dim _CD_ORIGEM As String = Me.dgv_Produtos.CurrentRow.Cells("CD_ORIGEM").Value
                            Dim _CD_MATERIAL_NFE As String = Me.dgv_NFe.Rows(Contador).Cells("DS_MATERIAL_NFE").Value

                            ' A null link (after Limpar, Limpa_Vinculos or a null from the query)
                            ' and an empty one both count as no link yet.
                            If IsDBNull(Me.dgv_NFe.Rows(Contador).Cells("CD_MATERIAL_VINCULADO").Value) Then
                                Me.dgv_NFe.Rows(Contador).Cells("CD_MATERIAL_VINCULADO").Value = Me.dgv_Produtos.CurrentRow.Cells("CD_MATERIAL").Value
                            Else
                                If Me.dgv_NFe.Rows(Contador).Cells("CD_MATERIAL_VINCULADO").Value = "" Then
                                    Me.dgv_NFe.Rows(Contador).Cells("CD_MATERIAL_VINCULADO").Value = Me.dgv_Produtos.CurrentRow.Cells("CD_MATERIAL").Value
                                Else
                                    Me.dgv_NFe.Rows(Contador).Cells("CD_MATERIAL_VINCULADO").Value = Me.dgv_NFe.Rows(Contador).Cells("CD_MATERIAL_VINCULADO").Value & ";" & Me.dgv_Produtos.CurrentRow.Cells("CD_MATERIAL").Value
                                End If
                            End If
                        End If
                    Next
                End If
            Catch ex As Exception
                Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' The Limpar button clears only the current row's link. A click on any other cell content
    ''' reruns the material search for that row.
    ''' </summary>
    Private Sub dgv_NFe_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_NFe.CellContentClick
        If Me.dgv_NFe.RowCount > 0 Then
            Try
                If Me.dgv_NFe.Columns.Item(e.ColumnIndex).Name = "BTN_LIMPAR_VINCULADO" Then
                    Me.dgv_NFe.CurrentRow.Cells("CD_MATERIAL_VINCULADO").Value = DBNull.Value
                Else
                    Call Get_Material_Cadastro()
                End If
            Catch ex As Exception
                Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Reloads stock after every key release, so arrow-key moves in the products grid update the
    ''' stock grids.
    ''' </summary>
    Private Sub dgv_Produtos_KeyUp(sender As Object, e As KeyEventArgs) Handles dgv_Produtos.KeyUp
        Try
            If Me.dgv_Produtos.RowCount > 0 Then
                Call Get_Estoque()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Every change of the selected NFe row reruns the material search; when there is no search
    ''' text, that search uses the new row's description.
    ''' </summary>
    Private Sub dgv_NFe_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_NFe.SelectionChanged
        If Me.dgv_NFe.RowCount > 0 Then
            Call Get_Material_Cadastro()
        End If
    End Sub
    Private Sub txt_Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Texto.GotFocus
        Call ComFocus(Me, Me.txt_Texto, "Dados para Filtro da Pesquisa.")
    End Sub
    ''' <summary>
    ''' Enter runs the catalogue search of Get_Material_Cadastro, not Pesquisar, so the NFe list
    ''' itself is not filtered again.
    ''' </summary>
    Private Sub txt_Texto_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Texto.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Call Get_Material_Cadastro()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Texto_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Texto.LostFocus
        Call SemFocus(Me, Me.txt_Texto)
    End Sub
    ''' <summary>
    ''' Picks the stock icon for each branch row. Stock above zero and above NR_ESTOQUE_MINIMO_GERAL
    ''' is green, above zero but at or below that minimum is yellow, and zero or negative is red.
    ''' With a minimum of 10, stock 12 is green, 10 or 5 is yellow and 0 is red.
    ''' </summary>
    Private Sub dgv_Estoque_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgv_Estoque.CellFormatting

        If Me.dgv_Estoque.Columns(e.ColumnIndex).Name = "DS_IMAGEM_ESTOQUE" Then

            If CDbl(Me.dgv_Estoque.Rows(e.RowIndex).Cells("NR_ESTOQUE").Value) > 0 Then
                If CDbl(Me.dgv_Estoque.Rows(e.RowIndex).Cells("NR_ESTOQUE").Value) > CDbl(Me.dgv_Estoque.Rows(e.RowIndex).Cells("NR_ESTOQUE_MINIMO_GERAL").Value) Then
                    Me.dgv_Estoque.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE").Value = Me.img_Estoque_Green
                Else
                    Me.dgv_Estoque.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE").Value = Me.img_Estoque_Yellow
                End If
            Else
                Me.dgv_Estoque.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE").Value = Me.img_Estoque_Red
            End If
        End If

    End Sub
    ''' <summary>
    ''' Totals use only two states: a summed stock above zero is green and anything else is red. No
    ''' minimum is compared.
    ''' </summary>
    Private Sub dgv_Estoque_Totais_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgv_Estoque_Totais.CellFormatting

        If Me.dgv_Estoque_Totais.Columns(e.ColumnIndex).Name = "DS_IMAGEM_ESTOQUE_TOTAL" Then

            If CDbl(Me.dgv_Estoque_Totais.Rows(e.RowIndex).Cells("NR_ESTOQUE_TOTAL").Value) > 0 Then
                Me.dgv_Estoque_Totais.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE_TOTAL").Value = Me.img_Estoque_Green
            Else
                Me.dgv_Estoque_Totais.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE_TOTAL").Value = Me.img_Estoque_Red
            End If
        End If

    End Sub
    ''' <summary>
    ''' Sends the key configured as Cd_Ajuda, as if the user had pressed it.
    ''' </summary>
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Changing the match method reruns the material search only when there is search text, since
    ''' the branch without text ignores the method.
    ''' </summary>
    Private Sub cmb_Metodo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        Try
            If Trim(Me.txt_Texto.Text) <> "" Then
                Call Get_Material_Cadastro()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Clears every link in the grid only. Nothing reaches the database until cmd_Calcular, which
    ''' then stores these links as empty strings.
    ''' </summary>
    Private Sub btn_Limpa_Vinculos_Click(sender As Object, e As EventArgs) Handles btn_Limpa_Vinculos.Click
        If Me.dgv_NFe.RowCount > 0 Then
            Try
                Dim XLinha As Long

                For XLinha = 0 To Me.dgv_NFe.RowCount - 1
                    Me.dgv_NFe.Rows(XLinha).Cells("CD_MATERIAL_VINCULADO").Value = DBNull.Value
                Next

            Catch ex As Exception
                Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' frm_Nome is set to this form's name plus _Multiplo before the lookup opens, and the lookup
    ''' opens only when there is at least one NFe row.
    ''' </summary>
    Private Sub mnu_Produtos_Natureza_Multipla_Click(sender As Object, e As EventArgs) Handles mnu_Produtos_Natureza_Multipla.Click
        Try

            If Me.dgv_NFe.RowCount > 0 Then
                frm_Nome = Me.Name & "_Multiplo"
                Call Centra_Pesquisa(frm_PesqCME, "frm_CME")
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as the handler above, with a three-column lookup form under the same frm_CME
    ''' key.
    ''' </summary>
    Private Sub mnu_Produtos_Unidades_Conversao_Multipla_Click(sender As Object, e As EventArgs) Handles mnu_Produtos_Unidades_Conversao_Multipla.Click
        Try
            If Me.dgv_NFe.RowCount > 0 Then
                frm_Nome = Me.Name & "_Multiplo"
                Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_CME")
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the two handlers above, it has no row check and also sets frm_Chamou before opening
    ''' the unit form modally. Both globals are cleared only when this form closes.
    ''' </summary>
    Private Sub mnu_Produtos_Unidade_Medida_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Produtos_Unidade_Medida.Click
        Try

            frm_Nome = "CHAMOU_CADASTRO"
            frm_Chamou = Me.Name
            Call CentraMDIFilho_Modal(frm_Materiais_Unidade)


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
End Class
