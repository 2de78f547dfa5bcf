''' <summary>
''' A search form for stock transfers between warehouses: it builds a WHERE clause from the chosen
''' field, match method and typed text, loads the SEL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS view
''' into the main grid, and fills a second grid with the items of the current transfer. Pesquisar is
''' the central path; Enter in the text box, the Cd_Pesquisar key and the search button all lead to
''' it. Shared state lives in Variaveis: frm_Chamou decides whether Selecionar hands back the chosen
''' code through Codigo_Pesquisado, and FormClosed clears frm_Nome and frm_Chamou. The caller
''' therefore has to read Codigo_Pesquisado after this form closes.
''' </summary>
Public Class frm_PesqMateriais_Almoxarifado_Transferencias

    Private Sub Carrega_Imagens()

        Try

            ' The navigation bar draws its icons from the main form's image list, so that list
            ' must already be loaded before Shown runs this.
            Nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Pesquisar()

        Try

            Dim y_Filtro As String
            Dim senexSQL As DataSet
            Dim senexBS As BindingSource

            ' When no caller has been recorded, this form's own name is used, so Selecionar will
            ' not match the transfers form and returns no code.
            If Variaveis.frm_Chamou = "" Then Variaveis.frm_Chamou = Variaveis.frm_Nome

            senexSQL = New DataSet
            senexBS = New BindingSource

            ' If Get_Texto_Pesquisa returns False, nothing is queried and the grids keep their
            ' previous contents.
            If Get_Texto_Pesquisa(Me.txt_Texto, False) = False Then
                Exit Sub
            End If

            ' This base condition is always true for stored transfers, so each later clause can
            ' simply be added with " AND".
            y_Filtro = "(CD_TRANSFERENCIA > 0)"

            ' A user code of 0 sees every branch and company. Any other user is limited to its
            ' own, e.g. branch 2 and company 1 give "(CD_TRANSFERENCIA > 0) AND (CD_FILIAL = 2)
            ' AND (CD_EMPRESA = 1)".
            If Variaveis.Codigo_Usuario <> 0 Then
                y_Filtro += " AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
            End If

            If Trim(txt_Texto.Text) <> "" Then

                Select Case cmb_Campos.SelectedIndex

                    Case 0 : ' -> Código
                        ' The code field is matched exactly. CLng raises on non-numeric text, and
                        ' that error ends up in the Catch, where Trata_Erros reports it.
                        y_Filtro = y_Filtro + " AND (" & "CD_TRANSFERENCIA" & " =" & CLng(txt_Texto.Text) & ")"
                    Case 1 : ' -> Status
                        ' Method 0 matches from the start and method 1 matches anywhere. For
                        ' "Aberto" they give DS_STATUS Like 'Aberto%' and Like '%Aberto%'. Single
                        ' quotes are doubled, so O'Neil becomes O''Neil inside the SQL literal.
                        If cmb_Metodo.SelectedIndex = 0 Then
                            y_Filtro = y_Filtro + " AND (" & "DS_STATUS" & " Like '" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        Else
                            y_Filtro = y_Filtro + " AND (" & "DS_STATUS" & " Like '%" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        End If
                    Case 2 : ' -> Observações
                        If cmb_Metodo.SelectedIndex = 0 Then
                            y_Filtro = y_Filtro + " AND (" & "DS_OBS" & " Like '" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        Else
                            y_Filtro = y_Filtro + " AND (" & "DS_OBS" & " Like '%" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        End If
                    Case 3 ' Data
                        ' Format_Data gets the text box itself as well as its text. A False result
                        ' stops the search before CDate runs on the text.
                        If Not Funcoes.Format_Data(txt_Texto, txt_Texto.Text) Then
                            Exit Sub
                        End If
                        ' The date is written as yyyy-MM-dd and read by CONVERT with style 102.
                        ' The SQL text therefore does not depend on the client's regional date
                        ' format.
                        y_Filtro = y_Filtro + " AND DT_TRANSFERENCIA = CONVERT(DATETIME, '" & Format(CDate(txt_Texto.Text), "yyyy-MM-dd") & "', 102)"

                End Select

            End If

            ' This runs after the field clause whatever field is chosen, so the filter goes
            ' through Monta_Filtro_Like whenever method index 1 is selected.
            If cmb_Metodo.SelectedIndex = 1 Then
                y_Filtro = Monta_Filtro_Like(y_Filtro, txt_Texto)
            End If

            y_Filtro = Filtro_Binding_Source_Pesquisa(y_Filtro)

            Dim strSQL As String
            ' Newest transfers come first because of the descending order on the code.
            strSQL = "SELECT * FROM DBO.SEL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS WHERE" &
                     " (" & y_Filtro & ")" &
                     " ORDER BY CD_TRANSFERENCIA DESC"

            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()
            Loading_Inicia(False)
            ' The table name given here must match the name read back from senexSQL.Tables on the
            ' next lines.
            Set_Data_Pesquisa(strSQL, senexSQL, "SEL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS", 0)

            ' DataSource has to be set before DataMember, because DataMember names a table inside
            ' that DataSet.
            senexBS.DataSource = senexSQL
            senexBS.DataMember = senexSQL.Tables("SEL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS").TableName

            Ordenar_Dados_Configuracao_Usuario(senexBS)

            ' The navigation bar and the grid share one BindingSource, so moving with either one
            ' changes the other's current row.
            Nav_Bar.BindingSource = senexBS
            dgv_Pesquisa.DataSource = senexBS

            ' With no rows, the items grid is cleared so it cannot show items from an earlier
            ' search. Otherwise the items of the first current row are loaded at once.
            If dgv_Pesquisa.RowCount = 0 Then
                dgv_Pesquisa_Itens.DataSource = Nothing
                MsgBox("Nenhum Registro Localizado." & Chr(13) &
                       "Verifique seus Critérios de Pesquisa.", vbInformation, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
                Pesquisar_Itens_Almoxarifado()
            End If

            Loading_Fim(False)

            ' Clearing the filter and the SQL text has no effect on the grids, which are already
            ' bound to the loaded DataSet.
            y_Filtro = String.Empty
            strSQL = String.Empty
            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Multi_Selecao()

        Try

            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            st_Pesquisa.Text = "Aguarde... Selecionando Dados."

            Dim y_Origem As String
            y_Origem = Variaveis.frm_Chamou

            Me.Close()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Selecionar()

        Try

            ' Returning early with an empty grid avoids reading CurrentRow, which would be
            ' Nothing.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            st_Pesquisa.Text = "Aguarde... Selecionando Dados."

            Dim y_Origem As String
            y_Origem = Variaveis.frm_Chamou

            ' The code is handed back only when the transfers form opened this search. For any
            ' other caller the form just closes.
            If y_Origem = "frm_Materiais_Almoxarifado_Transferencias" Then
                Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_TRANSFERENCIA").Value
            End If

            ' Closing raises FormClosed, which clears frm_Chamou and frm_Nome. Codigo_Pesquisado
            ' is left set for the caller to read.
            Me.Close()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Alinha_Header()
        Try

            ' Columns are looked up by their designer names, so renaming a grid column breaks
            ' these lines and the error goes to Trata_Erros.
            dgv_Pesquisa.Columns("CD_TRANSFERENCIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_STATUS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DT_TRANSFERENCIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' With column generation turned off, binding fills only the columns already defined in
            ' the designer instead of adding every field of the view.
            dgv_Pesquisa.AutoGenerateColumns = False

            dgv_Pesquisa_Itens.Columns("CD_TRANSFERENCIA_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Itens.Columns("CD_ITEM_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Itens.Columns("CD_MATERIAL_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Itens.Columns("CD_ALMOXARIFADO_SAIDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Itens.Columns("CD_ALMOXARIFADO_ENTRADA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Itens.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Texto_GotFocus(sender As Object, e As EventArgs) Handles txt_Texto.GotFocus

        Try

            ' The hint text follows the selected field. Since cmb_Campos_SelectedIndexChanged
            ' moves focus here, the hint changes whenever the field changes.
            ComFocus(Me, Me.txt_Texto, "", 0)

            Select Case cmb_Campos.SelectedIndex

                Case 0 : sta_Info.Text = "Código da Transferência."
                Case 1 : sta_Info.Text = "Status."
                Case 2 : sta_Info.Text = "Observações."
                Case 3 : sta_Info.Text = "Data da Transferência."

            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_PesqMateriais_Almoxarifado_Transferencias_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' Both values are cleared so the next search form opened does not inherit this caller.
            Variaveis.frm_Nome = String.Empty
            Variaveis.frm_Chamou = String.Empty

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_PesqMateriais_Almoxarifado_Transferencias_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            ' The Shift property is a Boolean, and comparing it with 0 means the search runs only
            ' when Shift is not held. btn_Pesquisar_Click sends this same key, so the button and
            ' the shortcut share this one path.
            If e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                Pesquisar()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_PesqMateriais_Almoxarifado_Transferencias_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Asc of the typed character is compared with Keys.Enter (13) and Keys.Escape (27).
            ' Enter is swallowed at form level and Escape closes the form.
            Select Case Asc(e.KeyChar)
                Case Keys.Enter : e.Handled = True
                Case Keys.Escape : Me.Close()
            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Texto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Texto.KeyDown

        Try

            ' Key code 13 is Enter, so pressing Enter in the text box runs the search directly.
            If e.KeyCode = 13 Then
                Pesquisar()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Texto.KeyPress

        Try

            ' For the code and date fields the typed character goes through Numeros. For the other
            ' fields it goes through Letras. Either way the returned character replaces the one
            ' typed.
            Select Case cmb_Campos.SelectedIndex
                Case 0, 3 ' Ou Campo = Data
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                Case Else
                    e.KeyChar = Letras(e.KeyChar, False)
            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Metodo.SelectedIndexChanged

        Try

            ' A new match method reruns the search only when there is text. Shown sets the method
            ' right after clearing the text, so opening the form does not search.
            If Trim(txt_Texto.Text) <> "" Then
                Pesquisar()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged

        Try

            Select Case cmb_Campos.SelectedIndex

                ' Code and date are always matched exactly, so the method combo is disabled for
                ' them.
                Case 0, 3 ' Ou Campo = Data
                    cmb_Metodo.Enabled = False

                Case Else
                    cmb_Metodo.Enabled = True

            End Select

            ' Clearing the text stops a value typed for one field from being applied to another,
            ' e.g. status letters being passed to CLng for the code field.
            txt_Texto.Text = "" : txt_Texto.Focus()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Texto_LostFocus(sender As Object, e As EventArgs) Handles txt_Texto.LostFocus
        ' The value 1 is passed unchanged to SemFocus, which restores the look of the box when it
        ' loses focus.
        SemFocus(Me, txt_Texto, 1)
    End Sub

    Private Sub frm_PesqMateriais_Almoxarifado_Transferencias_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Headers are aligned on Load, before Shown sets the combos and before any search binds
        ' data.
        Alinha_Header()
    End Sub

    Private Sub frm_PesqMateriais_Almoxarifado_Transferencias_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            ' Images, tips and saved settings are applied before the combos are set, so the
            ' selection changes below run on a fully configured form.
            Carrega_Imagens()
            Dicas_BarraMenu(Me, Nav_Bar)
            Carrega_Configuracoes_Formulario(Me)

            If Variaveis.frm_Chamou = "" Then Variaveis.frm_Chamou = Variaveis.frm_Nome

            ' Codigo_Campo must be a valid index of cmb_Campos. Setting it fires
            ' cmb_Campos_SelectedIndexChanged, which clears the text and moves focus.
            cmb_Campos.SelectedIndex = Variaveis.Codigo_Campo
            cmb_Metodo.SelectedIndex = Convert.ToInt32(Variaveis.X_Metodo)
            Application.DoEvents()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click

        Try

            ' The configured search key is sent as a keystroke, so the click is handled by the
            ' form's KeyDown exactly like the shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click

        Try

            ' This button runs the same single selection as a double click or Enter in the grid.
            Selecionar()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try

            Me.Close()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Pesquisar_Itens_Almoxarifado()

        Dim y_Filtro As String
        Dim senexSQL As DataSet : senexSQL = New DataSet
        Dim senexBS As BindingSource : senexBS = New BindingSource

        Try

            ' Without this guard, CurrentRow on an empty grid would be Nothing and the next line
            ' would fail.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            ' The items always follow the main grid's current row. Calling this after the row
            ' changes keeps the two grids in step.
            y_Filtro = "(CD_TRANSFERENCIA = " & dgv_Pesquisa.CurrentRow.Cells("CD_TRANSFERENCIA").Value & ")"

            Dim strSQL As String
            strSQL = "SELECT * FROM SEL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS" &
                     " WHERE" &
                     " (" & y_Filtro & ")"

            st_Pesquisa.Text = "Aguarde... Pesquisando Itens Transferidos entre Almoxarifados."
            Application.DoEvents()

            Set_Data_Pesquisa(strSQL, senexSQL, "SEL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS", 0)

            senexBS.DataSource = senexSQL
            senexBS.DataMember = senexSQL.Tables("SEL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS").TableName
            dgv_Pesquisa_Itens.DataSource = senexBS

            y_Filtro = String.Empty : strSQL = String.Empty
            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' This double click has no Try block, but Selecionar catches its own errors.
    ''' </summary>
    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick

        Selecionar()

    End Sub

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown

        Try

            ' Enter in the results grid picks the current transfer.
            If e.KeyCode = 13 Then
                Selecionar()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub dgv_Pesquisa_Click(sender As Object, e As EventArgs) Handles dgv_Pesquisa.Click

        Try

            Dim y_Origem As String
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            ' The items are reloaded only while that tab is selected, matched by its exact
            ' caption, so renaming the tab stops the refresh.
            y_Origem = tab_Principal.SelectedTab.Text
            Select Case y_Origem

                Case "Itens Transferidos entre os Almoxarifados" : Pesquisar_Itens_Almoxarifado()

            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' KeyUp is used because by then arrow keys have already moved CurrentRow, so the items shown
    ''' match the newly selected transfer.
    ''' </summary>
    Private Sub dgv_Pesquisa_KeyUp(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyUp

        Try

            Dim y_Origem As String
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            y_Origem = tab_Principal.SelectedTab.Text
            Select Case y_Origem

                Case "Itens Transferidos entre os Almoxarifados" : Pesquisar_Itens_Almoxarifado()

            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try

            ' The base table and the search view are both passed, so the information shown covers
            ' the source table as well as the view this form queries.
            Informacao_Tabelas(Me, "TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS", "SEL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
