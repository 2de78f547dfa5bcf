' Partial form for searching materials while writing purchase-order items: it shows per-branch
' stock and stock totals for the selected row, the last purchase unit value per row, and sale
' values by payment-method index. Load aligns the grids and decides whether the stock panel shows.
' Shown reads who opened the form from the shared frm_Chamou and may copy the caller's typed
' product name in and search at once. Get_Estoque binds dgv_Estoque before calling
' Get_Estoque_Total, which depends on that grid's rows and scroll bar. Shared public variables set
' here are reset in FormClosed.
Partial Public Class frm_PesqMateriais_Gravar_Ordem_Compra_Itens
    Inherits Form

    ''' <summary>
    ''' Per-branch stock rows for the current material, replaced by a new DataSet on every
    ''' Get_Estoque call.
    ''' </summary>
    Private Ds_Estoque_Filiais As DataSet
    ''' <summary>
    ''' Single-row stock sums for the current material, rebuilt on every Get_Estoque_Total call.
    ''' </summary>
    Private Ds_Estoque_Filiais_Total As DataSet
    ''' <summary>
    ''' Created once and only cleared and refilled, so the BindingSource and grid built on it stay
    ''' attached between materials.
    ''' </summary>
    Private Ds_VlVenda_Indice_FrPagto As New DataSet
    Private Bs_VlVenda_Indice_FrPagto As New BindingSource

#Region "Variaveis de Form"

#End Region

#Region "Procedimentos"

    ''' <summary>
    ''' Header alignment is set by column name, numbers to the right and codes to the centre; a name
    ''' missing from a grid throws, and the Catch skips every line after it.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            dgv_Pesquisa.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_ABREVIATURA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("VL_CUSTO_REPOSICAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_MARGEM_SITUACAO_TRIBUTARIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("AL_ICMS_DENTRO_UF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("AL_IPI").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_PERCENTUAL_RED_ICMS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_QUANTIDADE_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("X_ATIVO_EXTENSO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Forces the sale-quantity column visible whatever the designer setting is.
            dgv_Pesquisa.Columns("NR_QUANTIDADE_VENDA").Visible = True

            ' With auto-generation off, binding a DataSet later adds no extra columns; only the
            ' designed columns are shown.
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

            dgv_VlVenda_Indice_Pagamento.Columns("VL_VENDA_CALCULADO_INDICE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_VlVenda_Indice_Pagamento.Columns("PR_INDICE_VENDA_INDICE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_VlVenda_Indice_Pagamento.Columns("VL_VENDA_INDICE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_VlVenda_Indice_Pagamento.AutoGenerateColumns = False

            ' Copies visibility and width column by column so the totals grid lines up under the
            ' stock grid, e.g. a stock column of width 80 makes the totals column at the same
            ' index 80 wide. The totals grid needs at least as many columns, in the same order.
            For X_Conta = 0 To dgv_Estoque.ColumnCount - 1
                dgv_Estoque_Totais.Columns(X_Conta).Visible = dgv_Estoque.Columns(X_Conta).Visible
                dgv_Estoque_Totais.Columns(X_Conta).Width = dgv_Estoque.Columns(X_Conta).Width
            Next
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads stock per branch for the material in dgv_Pesquisa's current row, ranks the rows so
    ''' branches show in a set order, then refreshes the totals.
    ''' </summary>
    Private Sub Get_Estoque()
        Try
            Dim _Retornou As Boolean = False

            ' With no rows there is no current row to read a material code from.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque do Material."
            ' DoEvents lets the status text paint before the blocking query runs.
            Application.DoEvents()

            Dim X_Restricao As String = ""

            X_Restricao = "(CD_MATERIAL = " & dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value & ")"

            Dim Bs_Estoque_Filiais As New BindingSource

            ' A fresh DataSet keeps the previous material's table and columns from carrying over;
            ' the Clear on the new, empty set changes nothing.
            Ds_Estoque_Filiais = New DataSet

            Ds_Estoque_Filiais.Clear()

            Call Set_Data_Pesquisa("SELECT * FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX_GRAVAR_ITEM WHERE (" & X_Restricao & ") ORDER BY CD_FILIAL",
                                   Ds_Estoque_Filiais,
                                   "SEL_CONSULTA_ESTOQUE_KARDEX_GRAVAR_ITEM",
                                   0)

            Bs_Estoque_Filiais.DataSource = Ds_Estoque_Filiais
            Bs_Estoque_Filiais.DataMember = Ds_Estoque_Filiais.Tables(0).TableName

            dgv_Estoque.DataSource = Bs_Estoque_Filiais

            Dim X_Conta As Integer = 0
            Dim _Indice As Int64 = 1

            ' Ranking only matters when there is more than one branch row.
            If dgv_Estoque.RowCount > 1 Then

                For X_Conta = 0 To dgv_Estoque.RowCount - 1
                    ' Rank rules: the current branch (Codigo_Filial) gets -2, a branch whose
                    ' NR_CPFCNPJ_FILIAL contains "/0001" gets -1, others get 1, 2, 3… in CD_FILIAL
                    ' order. E.g. branches 1 ("/0001"), 2 (current), 3, 4 get -1, -2, 1, 2, so the
                    ' ascending sort shows 2, 1, 3, 4.
                    If dgv_Estoque.Rows(X_Conta).Cells("CD_FILIAL").Value <> Codigo_Filial Then
                        If dgv_Estoque.Rows(X_Conta).Cells("NR_CPFCNPJ_FILIAL").Value.ToString.IndexOf("/0001") >= 0 Then
                            ' Writing a cell writes into the bound DataTable, so the view's result
                            ' must have a NR_INDICE_FILIAL column for this and the Sort below to
                            ' work.
                            dgv_Estoque.Rows(X_Conta).Cells("NR_INDICE_FILIAL").Value = -1
                        Else
                            dgv_Estoque.Rows(X_Conta).Cells("NR_INDICE_FILIAL").Value = _Indice

                            ' The counter only moves for ordinary branches, keeping their ranks
                            ' consecutive.
                            _Indice = _Indice + 1
                        End If
                    Else
                        dgv_Estoque.Rows(X_Conta).Cells("NR_INDICE_FILIAL").Value = -2
                    End If
                Next

                Bs_Estoque_Filiais.Sort = "NR_INDICE_FILIAL ASC"
            End If

            ' Must follow the binding above, since the totals step checks dgv_Estoque's row count
            ' and scroll bar.
            Call Get_Estoque_Total()

            X_Restricao = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sums stock, available stock, transfer and quote quantities over all branches for the current
    ''' material and binds the single resulting row to dgv_Estoque_Totais.
    ''' </summary>
    Private Sub Get_Estoque_Total()
        Try
            Dim _Retornou As Boolean = False

            ' An empty stock grid also empties the totals grid so the previous material's sums
            ' don't stay on screen.
            If dgv_Estoque.RowCount <= 0 Then
                dgv_Estoque_Totais.DataSource = Nothing
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendas do Material."
            Application.DoEvents()

            Dim X_Restricao As String = ""

            X_Restricao = "(CD_MATERIAL = " & dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value & ")"

            Dim Rst_Estoque As New ADODB.Recordset
            Dim Bs_Estoque_Filiais_Total As New BindingSource

            Ds_Estoque_Filiais_Total = New DataSet

            Ds_Estoque_Filiais_Total.Clear()

            ' An aggregate with no GROUP BY returns exactly one row; when no branch rows match,
            ' each SUM is NULL.
            Call Set_Data_Pesquisa("SELECT SUM(NR_ESTOQUE) AS NR_ESTOQUE, SUM(NR_ESTOQUE_DISPONIVEL) AS NR_ESTOQUE_DISPONIVEL, SUM(NR_QUANTIDADE_TRANSFERENCIA) AS NR_QUANTIDADE_TRANSFERENCIA, SUM(NR_QUANTIDADE_ORCAMENTO) AS NR_QUANTIDADE_ORCAMENTO FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX_GRAVAR_ITEM WHERE (" & X_Restricao & ")",
                                   Ds_Estoque_Filiais_Total,
                                   "SEL_CONSULTA_ESTOQUE_KARDEX_GRAVAR_ITEM",
                                   0)

            Bs_Estoque_Filiais_Total.DataSource = Ds_Estoque_Filiais_Total
            Bs_Estoque_Filiais_Total.DataMember = Ds_Estoque_Filiais_Total.Tables(0).TableName

            dgv_Estoque_Totais.DataSource = Bs_Estoque_Filiais_Total

            X_Restricao = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

            ' When the stock grid shows its vertical scroll bar, the totals grid shows the
            ' X_BARRA_VERTICAL column in its place so the columns stay aligned. First throws if
            ' the grid has no VScrollBar child, and the Catch reports it.
            If dgv_Estoque.Controls.OfType(Of VScrollBar)().First().Visible Then
                dgv_Estoque_Totais.Columns("X_BARRA_VERTICAL").Visible = True
            Else
                dgv_Estoque_Totais.Columns("X_BARRA_VERTICAL").Visible = False
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region
#Region "Funcoes"

#End Region

#Region "MeusEventos"
#Region "Form"

#End Region

#Region "Txt_"

    ''' <summary>
    ''' Besides the shared focus styling, shows a hint for the chosen search field: index 0 code, 1
    ''' name, 2 barcode; any other index leaves the hint as it was.
    ''' </summary>
    Private Sub txt_Texto_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Texto.GotFocus
        Try
            Call ComFocus(Me, txt_Texto, "", 0)

            Select Case cmb_Campos.SelectedIndex
                Case 0
                    st_Pesquisa.Text = "Código do Produto."
                Case 1
                    st_Pesquisa.Text = "Nome do Produto."
                Case 2
                    st_Pesquisa.Text = "Código de Barras."
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Cmb_"
#End Region

#Region "Rdb_"

#End Region

#Region "Dgv_"


#End Region

#Region "Btn_"

#End Region

#Region "Ms_"

#End Region

#End Region

#Region "Form"
    ''' <summary>
    ''' Resets shared variables so the next form opened doesn't inherit this caller's name, the
    ''' typed-name flag or the stock images.
    ''' </summary>
    Private Sub frm_PesqMateriais_Gravar_Ordem_Compra_Itens_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            'Limpa algumas variaveis publicas utilizadas neste formulário
            frm_Nome = String.Empty
            frm_Chamou = String.Empty
            X_Pesquisa_Nome_Digitado = False
            img_Estoque_Green = Nothing
            img_Estoque_Yellow = Nothing
            img_Estoque_Red = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Ctrl+F12 runs multi-select, like btn_MultiSelecao. The Cd_Salvar key runs single select only
    ''' while btn_Salvar is visible, then returns focus to the search box. The Cd_Pesquisar key,
    ''' which btn_Pesquisar also sends, runs the search. Keys.Control must be the only modifier, and
    ''' e.Shift = 0 holds when Shift is not pressed.
    ''' </summary>
    Private Sub frm_PesqMateriais_Gravar_Ordem_Compra_Itens_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown

        Try

            If e.Modifiers = Keys.Control Then
                If e.KeyCode = Keys.F12 Then
                    Call Selecionar(True)
                End If
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                If btn_Salvar.Visible = True Then

                    e.Handled = False

                    Call Selecionar(False)

                    Application.DoEvents()

                    If txt_Texto.Enabled Then
                        txt_Texto.Focus()
                    End If
                End If
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                Call Pesquisar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqMateriais_Gravar_Ordem_Compra_Itens_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles MyBase.KeyPress
        Try

            ' Esc (27) closes the form; Enter (13) is marked handled so the character goes no
            ' further, while the search on Enter is done in txt_Texto_KeyDown.
            Select Case Asc(e.KeyChar)
                Case Is = 27
                    Call Close()

                Case Is = 13
                    e.Handled = True

            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Txt_"

    Private Sub txt_Texto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Texto.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    Call Pesquisar()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each typed character is replaced by what the helper returns for it: Numeros on the character
    ''' code when searching by code (index 0), Letras for every other field.
    ''' </summary>
    Private Sub txt_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Texto.KeyPress
        Try
            Select Case cmb_Campos.SelectedIndex
                Case Is = 0
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                Case Else
                    e.KeyChar = Letras(e.KeyChar, False)
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Cmb_"

    ''' <summary>
    ''' Changing the match method re-runs the search only when there is search text.
    ''' </summary>
    Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        Try
            If Trim(txt_Texto.Text) <> "" Then
                Call Pesquisar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A code search (index 0) disables the method combo. Any field change clears the text, so text
    ''' typed for one field isn't reused for another.
    ''' </summary>
    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged
        Try
            Select Case cmb_Campos.SelectedIndex
                Case 0
                    cmb_Metodo.Enabled = False
                Case Else
                    cmb_Metodo.Enabled = True
            End Select

            txt_Texto.Text = ""
            txt_Texto.Focus()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Rdb_"

#End Region

#Region "Dgv_"

#End Region

#Region "Btn_"

    Private Sub txt_Texto_LostFocus(sender As Object, e As EventArgs) Handles txt_Texto.LostFocus
        Call SemFocus(Me, txt_Texto, 1)
    End Sub

    ''' <summary>
    ''' Order: align the grids, load branch settings, load the three stock images into shared
    ''' variables (released on close), then read the system setting that shows or hides the stock
    ''' panel.
    ''' </summary>
    Private Sub frm_PesqMateriais_Gravar_Ordem_Compra_Itens_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Call Alinha_Header()
            Call Carrega_Configuracoes_Filial()

            img_Estoque_Green = New System.Drawing.Bitmap(Funcoes.GetEmbeddedResourceStream("dalroLor.green.png"))
            img_Estoque_Yellow = New System.Drawing.Bitmap(Funcoes.GetEmbeddedResourceStream("dalroLor.yellow.png"))
            img_Estoque_Red = New System.Drawing.Bitmap(Funcoes.GetEmbeddedResourceStream("dalroLor.red.png"))

            Ds_Pesquisa.Clear()

            Dim _Dataset As DataSet = New DataSet

            _Dataset = Get_Configuracoes_Padrao_Sistema()

            If _Dataset.Tables.Count > 0 AndAlso _Dataset.Tables(0).Rows.Count > 0 Then
                ' The setting is read as text and used as a Boolean, so it must convert under VB
                ' rules (True/False or a number) or the conversion throws and the panel step is
                ' skipped. With no settings row the previous value stays.
                X_Exibir_Estoque = _Dataset.Tables(0).Rows(0)("X_EXIBIR_ESTOQUE_PESQUISA_MATERIAIS").ToString
            End If

            If X_Exibir_Estoque Then
                pnl_Estoque.Visible = True
            Else
                pnl_Estoque.Visible = False
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the menu and form settings, defaults the caller to frm_Nome, reads the linked-code
    ''' search settings, then applies any caller-specific prefill.
    ''' </summary>
    Private Sub frm_PesqMateriais_Gravar_Ordem_Compra_Itens_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try

            Call Carrega_Imagens()

            Call Dicas_BarraMenu(Me, Nav_Bar)
            Call Carrega_Configuracoes_Formulario(Me)

            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            ' Setting cmb_Campos to 1 clears txt_Texto through its handler, so the cmb_Metodo
            ' change right after finds empty text and does not search.
            cmb_Campos.SelectedIndex = 1
            cmb_Metodo.SelectedIndex = 1

            Dim _Dataset As DataSet = New DataSet

            _Dataset = Get_Configuracoes_Padrao_Sistema()

            If _Dataset.Tables.Count > 0 AndAlso _Dataset.Tables(0).Rows.Count > 0 Then
                X_Pesquisa_Cod_Identificacao_Vinculado = _Dataset.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                X_Cod_Identificacao_OBS = _Dataset.Tables(0).Rows(0)("X_IDENTIFICACAO_MATERIAL_OBS").ToString
            End If

            btn_MultiSelecao.ToolTipText = "Multi-Seleção - CTRL + F12"

            Select Case frm_Chamou
                ' When opened from the purchases report, names the report field and lets
                ' Get_Campo_Digitado_Relatorios handle it.
                Case "frm_Rel_Compras"
                    txt_Relatorio = "txt_Produto"

                    Call Get_Campo_Digitado_Relatorios()

                Case "frm_Compras_Ordem_Compra_Itens"

                    ' Only a non-numeric, non-blank product text from the purchase-order items
                    ' form is copied in as a name search, e.g. "PARAFUSO" is copied and searched,
                    ' while "123" or blanks leave the box empty.
                    If Not IsNumeric(frm_Compras_Ordem_Compra_Itens.txt_Produto.Text) Then
                        If Trim(frm_Compras_Ordem_Compra_Itens.txt_Produto.Text) <> "" Then
                            X_Pesquisa_Nome_Digitado = True

                            cmb_Campos.SelectedIndex = 1
                            cmb_Metodo.SelectedIndex = 1

                            txt_Texto.Text = frm_Compras_Ordem_Compra_Itens.txt_Produto.Text
                        End If
                    End If

            End Select

            ' Clears the report field names once they have been used.
            txt_Relatorio = ""
            lbl_Relatorio = ""

            ' Runs the search at once when the caller's typed name was copied in above.
            If X_Pesquisa_Nome_Digitado Then
                Call Pesquisar()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills VL_CUSTO_REPOSICAO for every result row with the latest unit value purchased for the
    ''' current branch and company, using one query for all rows.
    ''' </summary>
    Private Sub Get_Valor_Ultima_Compra()
        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            Dim _Retornou As Boolean = False

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor Última Compra."
            Application.DoEvents()

            Dim Rst_Compras As New ADODB.Recordset

            Dim X_Retorno As String = ""
            Dim X_Restricao As String = ""

            With Rst_Compras
                .ActiveConnection = CnBanco
                ' 3 is ADO's client-side cursor, which supports the RecordCount and Filter used
                ' below.
                .CursorLocation = 3
            End With

            X_Restricao = ""

            For X_Conta = 0 To dgv_Pesquisa.RowCount - 1
                ' For codes 10 and 20 the text becomes "(CD_MATERIAL > 0) AND (CD_MATERIAL = 10 OR
                ' CD_MATERIAL = 20)" once the closing parenthesis is added.
                If Trim(X_Restricao) = "" Then
                    X_Restricao = X_Restricao & "(CD_MATERIAL > 0) AND (CD_MATERIAL = " & dgv_Pesquisa.Rows(X_Conta).Cells("CD_MATERIAL").Value
                Else
                    X_Restricao = X_Restricao & " OR CD_MATERIAL = " & dgv_Pesquisa.Rows(X_Conta).Cells("CD_MATERIAL").Value
                End If
            Next X_Conta

            X_Restricao = X_Restricao & ")"

            ' Rows come newest DT_EMISSAO first, so the first record left by each filter below is
            ' the latest purchase.
            X_Retorno = "SELECT CD_MATERIAL, VL_UNITARIO FROM DBO.SEL_COMPRAS_COTACAO_ULTIMAS_COMPRAS WHERE (" & X_Restricao & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") ORDER BY DT_EMISSAO DESC"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Compras, X_Retorno)
            X_Retorno = String.Empty

            If Rst_Compras.RecordCount > 0 Then
                For X_Conta = 0 To dgv_Pesquisa.RowCount - 1
                    ' Narrows the recordset to this row's material; rows with no purchase keep
                    ' their current value.
                    Rst_Compras.Filter = "CD_MATERIAL = " & dgv_Pesquisa.Rows(X_Conta).Cells("CD_MATERIAL").Value

                    If Rst_Compras.RecordCount > 0 Then
                        dgv_Pesquisa.Rows(X_Conta).Cells("VL_CUSTO_REPOSICAO").Value = Rst_Compras.Fields("VL_UNITARIO").Value
                    End If
                Next X_Conta
            End If

            Rst_Compras.Close()

            Rst_Compras = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the sale values per payment-method index for the current row's material into the
    ''' reused dataset, inside the Loading_Inicia/Loading_Fim pair.
    ''' </summary>
    Private Sub Get_Valor_Indice_Forma_Pagamento()
        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            Dim X_Restricao As String = ""

            X_Restricao = "(CD_MATERIAL = " & dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value & ")"

            Dim _SQL = "SELECT * FROM DBO.SEL_MATERIAIS_VALOR_INDICE_FORMA_PAGAMENTO WHERE (" & X_Restricao & ")"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Ds_VlVenda_Indice_FrPagto.Clear()

            Call Set_Data_Pesquisa(_SQL,
                                    Ds_VlVenda_Indice_FrPagto,
                                    "SEL_MATERIAIS_VALOR_INDICE_FORMA_PAGAMENTO",
                                    0)

            Bs_VlVenda_Indice_FrPagto.DataSource = Ds_VlVenda_Indice_FrPagto
            ' The table is looked up by the name passed to Set_Data_Pesquisa; if no table has that
            ' name, Tables returns Nothing and this line throws.
            Bs_VlVenda_Indice_FrPagto.DataMember = Ds_VlVenda_Indice_FrPagto.Tables("SEL_MATERIAIS_VALOR_INDICE_FORMA_PAGAMENTO").TableName

            dgv_VlVenda_Indice_Pagamento.DataSource = Bs_VlVenda_Indice_FrPagto

            Call Loading_Fim(False)

            X_Restricao = String.Empty
            _SQL = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Sends the key mapped to Cd_Pesquisar, in braces as SendKeys expects for named keys,
            ' so the search runs through the form's KeyDown path.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click
        ' Same action as Ctrl+F12.
        Call Selecionar(True)
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Closing raises FormClosed, which resets the shared variables.
            Call Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Ms_"

#End Region

End Class
