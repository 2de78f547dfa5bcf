''' <summary>
''' Searches fractioning records in the SEL_FRACIONAMENTO_PRODUCAO view and lists them in
''' dgv_Pesquisa. The WHERE clause is built from up to four parts: the period shown in the main
''' form's status bar, the current branch and company, and the field and match method the user
''' chose. Whenever the current master row or the clicked tab changes, the entry or exit items of
''' that record are loaded into the grid of the "Entradas" or "Saídas" tab. Choosing a row stores
''' its CD_FRACIONAMENTO in the shared Codigo_Pesquisado when frm_Chamou is "frm_Fracionamento",
''' then closes the form. Closing the form clears frm_Nome and frm_Chamou.
''' </summary>
Public Class frm_PesqFracionamento

    Dim X_Pesquisou As Boolean = False

    ''' <summary>
    ''' Button and navigator images are taken by fixed position from the main form's shared image
    ''' list, so indexes up to 11 must exist there. If one is missing, the assignments stop at that
    ''' line, the error is reported, and the remaining buttons keep no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            Me.Nav_Bar.ImageList = frm_Principal.img_Menus

            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)

            btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch Ex As Exception
            ' Every handler here reports errors the same way: the exception text plus the current
            ' method name, with the form name, goes to Trata_Erros, so the exception does not
            ' propagate to the caller.
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name(), Nothing)
        End Try

    End Sub

    Private Sub Pesquisar()

        Try
            ' Falls back to this form's own name as the caller, so the Select Case in Selecionar
            ' always has a value to compare.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            Dim X_Sql As String
            Dim X_dataset As New DataSet
            Dim X_BindingSource As New BindingSource

            ' If Get_Texto_Pesquisa rejects the text, the search stops before any query runs and
            ' the grids keep their previous contents.
            If (Get_Texto_Pesquisa(txt_Texto, True) = False) Then
                Exit Sub
            End If

            ' Base condition that every later filter is appended to with a leading " AND ", so no
            ' step has to check whether it is the first one.
            X_Sql = "(CD_FRACIONAMENTO > -1)"

            '==================== FILTROS PARA O PERIODO SELECIONADO ==================
            If IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) And IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)) Then

                ' The period is cut from the main form's status text: the first 10 characters form
                ' the start date, and the text from position 14 forms the end date. Both must
                ' parse as dates, or no period filter is added. Each date is rewritten as
                ' yyyy-MM-dd inside CONVERT with style 102, so the server's date format does not
                ' matter, and BETWEEN includes both ends.
                X_Sql = X_Sql & " AND " & _
                        "(DT_LANCAMENTO BETWEEN " & _
                        "CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") & "', 102) AND " & _
                        "CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") & "', 102))"

            End If
            '=========================================================================


            '========================== FILTROS PARA FILIAL ==========================
            If Codigo_Usuario <> 0 Then

                ' When Codigo_Usuario is non-zero, rows are limited to the current Codigo_Filial
                ' and Codigo_Empresa. When it is zero, no branch or company filter is applied.
                X_Sql = X_Sql & " AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"

            End If
            '=========================================================================

            If Trim(txt_Texto.Text) <> "" Then

                ' The field index follows the same order used by txt_Texto_GotFocus and
                ' txt_Texto_KeyPress: 0 is the code, 1 the branch name, 2 the entry date and 3 the
                ' observations.
                Select Case cmb_Campos.SelectedIndex

                    '================= FILTROS PARA CODIGO DO FRACIONAMENTO =================
                    Case 0

                        ' Val reads only the leading numeric part of the text, so "12a" searches
                        ' code 12 and text with no leading digits searches code 0.
                        X_Sql = X_Sql & " AND " & _
                        "(CD_FRACIONAMENTO =" & CLng(Val(txt_Texto.Text)) & ")"
                    '=========================================================================

                    '================= FILTROS PARA FILIAL =================
                    Case 1

                        ' Method 0 is a starts-with match (text%); any other method is a contains
                        ' match (%text%). Single quotes are doubled so the text stays one SQL
                        ' literal: a'b becomes 'a''b%'.
                        If cmb_Metodo.SelectedIndex = 0 Then
                            X_Sql = X_Sql & " AND (DS_FILIAL Like '" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        Else
                            X_Sql = X_Sql & " AND (DS_FILIAL Like '%" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        End If
                    '=========================================================================

                    '================= FILTROS PARA DATA DE LANCAMENTO =================
                    Case 2

                        ' Format_Data must accept the typed date before CDate runs below. If it
                        ' returns False, the search is abandoned with no query.
                        If Format_Data(txt_Texto, txt_Texto.Text) = False Then
                            Exit Sub
                        End If

                        ' The typed date is compared by equality after being rewritten as
                        ' yyyy-MM-dd, in the same CONVERT style used for the period filter.
                        X_Sql = X_Sql & " AND " & _
                        "DT_LANCAMENTO = " & _
                        "CONVERT(DATETIME, '" & Format(CDate(txt_Texto.Text), "yyyy-MM-dd") & "', 102)"
                    '=========================================================================

                    '================= FILTROS PARA OBSERVACOES =================
                    Case 3

                        If cmb_Metodo.SelectedIndex = 0 Then
                            X_Sql = X_Sql & " AND (DS_OBS Like '" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        Else
                            X_Sql = X_Sql & " AND (DS_OBS Like '%" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        End If

                        '=========================================================================

                End Select

            End If

            ' Whenever method 1 is selected, the whole condition built so far is passed through
            ' Monta_Filtro_Like together with the text box, whatever field was chosen.
            If cmb_Metodo.SelectedIndex = 1 Then
                X_Sql = Monta_Filtro_Like(X_Sql, txt_Texto)

            End If

            ' Filtro_Binding_Source_Pesquisa receives the finished condition last, so whatever it
            ' returns is exactly what goes inside the WHERE clause.
            X_Sql = Filtro_Binding_Source_Pesquisa(X_Sql)

            ' The condition is wrapped in its own parentheses, and results come newest first by
            ' descending fractioning code.
            Dim X_Select As String = "SELECT * " & _
                                     "FROM DBO.SEL_FRACIONAMENTO_PRODUCAO " & _
                                     "WHERE (" & X_Sql & ") " & _
                                     "ORDER BY CD_FRACIONAMENTO DESC"

            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            ' Paired with Loading_Fim after the grid has been bound and the items have been
            ' loaded.
            Loading_Inicia(False)
            ' The table name passed here must match the one read back two lines below, or Tables()
            ' returns nothing and the binding fails.
            Set_Data_Pesquisa(X_Select, X_dataset, "SEL_FRACIONAMENTO_PRODUCAO", 0)

            X_BindingSource.DataSource = X_dataset
            X_BindingSource.DataMember = X_dataset.Tables("SEL_FRACIONAMENTO_PRODUCAO").TableName
            ' The user's saved ordering is applied to the binding source before it is attached.
            ' The navigator and the grid then share this one source, so moving with Nav_Bar moves
            ' the grid's current row and raises SelectionChanged.
            Ordenar_Dados_Configuracao_Usuario(X_BindingSource)
            Nav_Bar.BindingSource = X_BindingSource
            dgv_Pesquisa.DataSource = X_BindingSource
            ' An empty result only shows a message, and the item grids keep what they held before.
            ' Otherwise the items of the current row are loaded for the visible tab, chosen by its
            ' caption text, so renaming a tab changes which branch runs.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." + vbCr + _
                      "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()

                Select Case tab_Principal.SelectedTab.Text
                    Case "Entradas"
                        Pesquisar_Entrada()
                    Case "Saídas"
                        Pesquisar_Saida()
                End Select

            End If

            Loading_Fim(False)

            X_Sql = String.Empty
            X_Select = String.Empty

            st_Pesquisa.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name(), Nothing)
        End Try

    End Sub

    Private Sub Multi_Selecao()

        Try

            If (dgv_Pesquisa.RowCount <= 0) Then
                Exit Sub
            End If

            st_Pesquisa.Text = "Aguarde... Selecionando Dados."

            Select Case frm_Chamou

                Case ""

            End Select

            Me.Close()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name(), Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The result reaches the caller only through the shared Codigo_Pesquisado, and only when the
    ''' caller is "frm_Fracionamento". For any other caller the form closes without setting it. With
    ''' an empty grid the form stays open.
    ''' </summary>
    Private Sub Selecionar()

        Try

            If (dgv_Pesquisa.RowCount <= 0) Then
                Exit Sub
            End If

            st_Pesquisa.Text = "Aguarde... Selecionando Dados."

            Select Case frm_Chamou

                Case "frm_Fracionamento"
                    ' The code is read from the CD_FRACIONAMENTO cell of the current row, not from
                    ' the selected rows, so only one record is returned.
                    Codigo_Pesquisado = CLng(dgv_Pesquisa.CurrentRow.Cells("CD_FRACIONAMENTO").Value)

            End Select

            Me.Close()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name(), Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on Load, before any data is bound. Every column named here must already exist in the
    ''' designer, or the first missing name raises an error and the settings after it are skipped.
    ''' AutoGenerateColumns is turned off so that binding a data set does not add a column for every
    ''' field of the views.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Pesquisa.Columns("CD_FRACIONAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_STATUS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DT_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa.AutoGenerateColumns = False

            dgv_Pesquisa_Entradas.Columns("CD_LOTE_ENTRADA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Entradas.Columns("DS_UNIDADE_ENTRADA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa_Entradas.Columns("VL_CUSTO_UNITARIO_ENTRADA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Entradas.Columns("VL_CUSTO_TOTAL_ENTRADA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Entradas.Columns("NR_QUANTIDADE_ENTRADA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Pesquisa_Entradas.AutoGenerateColumns = False

            dgv_Pesquisa_Saidas.Columns("CD_LOTE_SAIDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Saidas.Columns("DS_UNIDADE_SAIDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa_Saidas.Columns("VL_CUSTO_UNITARIO_SAIDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Saidas.Columns("VL_CUSTO_TOTAL_SAIDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Saidas.Columns("NR_QUANTIDADE_SAIDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Pesquisa_Saidas.AutoGenerateColumns = False

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name(), Nothing)
        End Try

    End Sub


    ''' <summary>
    ''' Loads the entry items of the current master row into dgv_Pesquisa_Entradas. With no master
    ''' rows, the filter becomes code 0, which rebinds the grid to whatever rows exist with that
    ''' code.
    ''' </summary>
    Private Sub Pesquisar_Entrada()

        Try
            Dim X_Sql As String = ""
            Dim X_Select As String
            Dim X_DataSet As New DataSet
            Dim X_BindingSource As New BindingSource

            If dgv_Pesquisa.RowCount <= 0 Then
                X_Sql = "(CD_FRACIONAMENTO = 0)"
            Else
                ' The cell value is joined into the SQL as text, so code 157 gives
                ' "(CD_FRACIONAMENTO = 157)".
                X_Sql = "(CD_FRACIONAMENTO = " & dgv_Pesquisa.CurrentRow.Cells("CD_FRACIONAMENTO").Value & ")"

            End If

            st_Pesquisa.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            ' A fresh DataSet and BindingSource are built on each call, so the grid always shows
            ' only the last query's rows. The table name here must match the one used in the
            ' DataMember line below.
            Set_Data_Pesquisa("SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL, CD_LOTE, DS_LOTE, DS_UNIDADE, NR_QUANTIDADE, " + _
                              "VL_CUSTO_UNITARIO, VL_CUSTO_TOTAL " + _
                              "FROM DBO.SEL_FRACIONAMENTO_PRODUCAO_ENTRADA " + _
                              "WHERE (" + X_Sql + ") " + _
                              "ORDER BY CD_FRACIONAMENTO", X_DataSet, "SEL_FRACIONAMENTO_PRODUCAO_ENTRADA", 0)

            X_BindingSource.DataSource = X_DataSet
            X_BindingSource.DataMember = X_DataSet.Tables("SEL_FRACIONAMENTO_PRODUCAO_ENTRADA").TableName

            dgv_Pesquisa_Entradas.DataSource = X_BindingSource

            X_Sql = String.Empty
            X_Select = String.Empty

            st_Pesquisa.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name(), Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors Pesquisar_Entrada against the exit view and dgv_Pesquisa_Saidas. Column lists and
    ''' filters in the two methods have to be changed together to stay consistent.
    ''' </summary>
    Private Sub Pesquisar_Saida()

        Try

            Dim X_Sql As String = ""
            Dim X_Select As String
            Dim X_DataSet As New DataSet
            Dim X_BindingSource As New BindingSource

            If dgv_Pesquisa.RowCount <= 0 Then
                X_Sql = "(CD_FRACIONAMENTO = 0)"
            Else
                X_Sql = "(CD_FRACIONAMENTO = " & dgv_Pesquisa.CurrentRow.Cells("CD_FRACIONAMENTO").Value & ")"

            End If

            st_Pesquisa.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Set_Data_Pesquisa("SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL, CD_LOTE, DS_LOTE, DS_UNIDADE, NR_QUANTIDADE, " + _
                              "VL_CUSTO_UNITARIO, VL_CUSTO_TOTAL " + _
                              "FROM DBO.SEL_FRACIONAMENTO_PRODUCAO_SAIDA " + _
                              "WHERE (" + X_Sql + ") " + _
                              "ORDER BY CD_FRACIONAMENTO", X_DataSet, "SEL_FRACIONAMENTO_PRODUCAO_SAIDA", 0)

            X_BindingSource.DataSource = X_DataSet
            X_BindingSource.DataMember = X_DataSet.Tables("SEL_FRACIONAMENTO_PRODUCAO_SAIDA").TableName

            dgv_Pesquisa_Saidas.DataSource = X_BindingSource

            X_Sql = String.Empty
            X_Select = String.Empty

            st_Pesquisa.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name(), Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Texto.GotFocus
        Try

            ' After ComFocus, the status bar describes the field chosen in cmb_Campos, using the
            ' same index order as the search.
            ComFocus(Me, txt_Texto, "", 0)

            Select Case cmb_Campos.SelectedIndex

                Case 0
                    st_Pesquisa.Text = "Código da Fracionamento."

                Case 1
                    st_Pesquisa.Text = "Nome da Filial."

                Case 2
                    st_Pesquisa.Text = "Data de Lançamento."

                Case 3
                    st_Pesquisa.Text = "Observações."
            End Select

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name(), Nothing)
        End Try
    End Sub

    Private Sub frm_PesqFracionamento_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' Clearing both shared names means the next search form opened starts with no caller
            ' and falls back to its own frm_Nome.
            frm_Nome = String.Empty
            frm_Chamou = String.Empty

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name(), Nothing)
        End Try
    End Sub

    Private Sub frm_PesqFracionamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' The configured search key runs Pesquisar only without Shift. btn_Pesquisar sends
            ' this same key, so the button and the shortcut follow one path.
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                Call Pesquisar()
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name(), Nothing)
        End Try
    End Sub

    Private Sub frm_PesqFracionamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            ' Enter (13) is marked handled so it goes no further as a character, and Esc (27)
            ' closes the form.
            Select Case Asc(e.KeyChar)

                Case 13
                    e.Handled = True

                Case 27

                    Me.Close()

            End Select

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name(), Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Texto.KeyDown
        Try

            ' Enter in the text box runs the search directly, without going through the
            ' Cd_Pesquisar key.
            If e.KeyCode = Keys.Enter Then
                Call Pesquisar()
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name(), Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Texto.KeyPress

        Try

            ' Code and date fields filter each keystroke through Numeros, which returns a
            ' character code that is converted back with ChrW. Branch and observation fields
            ' filter through Letras.
            Select Case cmb_Campos.SelectedIndex

                Case 0, 2
                    e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))


                Case 1, 3

                    e.KeyChar = Letras(e.KeyChar, False)


            End Select

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name(), Nothing)
        End Try
    End Sub

    Private Sub cmb_Metodo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Metodo.SelectedIndexChanged

        Try

            ' Changing the match method reruns the search, but only when there is text to match.
            If Trim(txt_Texto.Text) <> "" Then
                Call Pesquisar()
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name(), Nothing)
        End Try

    End Sub

    Private Sub cmb_Campos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Campos.SelectedIndexChanged

        Try

            ' The code and date fields use exact comparisons, so the method combo is disabled for
            ' them. Changing the field also clears the text and focuses it, so text typed for one
            ' field type is not reused for another.
            Select Case cmb_Campos.SelectedIndex


                Case 0, 2
                    cmb_Metodo.Enabled = False
                Case Else
                    cmb_Metodo.Enabled = True
            End Select


            txt_Texto.Text = ""
            txt_Texto.Focus()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name(), Nothing)
        End Try

    End Sub

    Private Sub txt_Texto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Texto.LostFocus
        Try

            SemFocus(Me, txt_Texto, 1)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name(), Nothing)
        End Try
    End Sub

    Private Sub frm_PesqFracionamento_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Column setup runs here, on Load, before Shown sets the combos that can trigger a search.
        Call Alinha_Header()

    End Sub

    Private Sub frm_PesqFracionamento_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            ' The order matters: images, tips and saved form settings come first, then the caller
            ' default. Setting cmb_Campos raises its change handler if the index differs, which
            ' clears the text, and setting cmb_Metodo can then search only if text remains.
            Call Carrega_Imagens()

            Call Dicas_BarraMenu(Me, Nav_Bar)
            Call Carrega_Configuracoes_Formulario(Me)

            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If


            cmb_Campos.SelectedIndex = Codigo_Campo
            cmb_Metodo.SelectedIndex = X_Metodo


        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name(), Nothing)
        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try

            ' The click is turned into the Cd_Pesquisar key, named by Busca_Descricao_Tecla in
            ' SendKeys brace syntax, so it reaches Pesquisar through the form's KeyDown handler.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name(), Nothing)
        End Try
    End Sub

    Private Sub btn_MultiSelecao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_MultiSelecao.Click
        Try

            ' Runs the single-row selection, the same as double-clicking the grid or pressing
            ' Enter on it.
            Call Selecionar()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name(), Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try

            Me.Close()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name(), Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Pesquisa.DoubleClick
        Call Selecionar()
    End Sub

    Private Sub dgv_Pesquisa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        Try

            If e.KeyCode = Keys.Enter Then
                Call Selecionar()
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name(), Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try

            ' Passes the table and view names behind this search to Informacao_Tabelas.
            Informacao_Tabelas(Me, "TBL_FRACIONAMENTO_PRODUCAO", "SEL_FRACIONAMENTO_PRODUCAO")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name(), Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Pesquisa.CellFormatting
        Try

            ' Cor de fundo conforme o status
            If dgv_Pesquisa.Columns(e.ColumnIndex).Name = "CD_STATUS" AndAlso e.Value IsNot Nothing Then
                ' Compares the status as text, so a numeric 2 or a string "2" match alike. Rows
                ' with a status of 2 or 4 get a whole-row background color, and any other value
                ' leaves the row's color untouched.
                Select Case e.Value.ToString()
                    Case "2"
                        dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = SystemColors.ButtonFace
                    Case "4"
                        dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.MistyRose
                End Select
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name(), Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged

        ' Each change of current row, including the one caused by binding in Pesquisar, reloads
        ' the items shown on the visible tab.
        If dgv_Pesquisa.RowCount > 0 Then

            Select Case tab_Principal.SelectedTab.Text

                Case "Entradas"
                    Pesquisar_Entrada()
                Case "Saídas"
                    Pesquisar_Saida()
            End Select
        End If

    End Sub

    Private Sub tab_Principal_Click(sender As Object, e As EventArgs) Handles tab_Principal.Click

        ' A tab click reloads only the tab now selected. The grid on the other tab keeps whatever
        ' it loaded last until it is shown again.
        If dgv_Pesquisa.RowCount > 0 Then

            Select Case tab_Principal.SelectedTab.Text

                Case "Entradas"
                    Pesquisar_Entrada()
                Case "Saídas"
                    Pesquisar_Saida()
            End Select
        End If
    End Sub
End Class
