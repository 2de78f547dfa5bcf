' A search form for tax grid items: it builds a SQL filter from the chosen field, the match method
' and the typed text, queries SEL_GRADE_TRIBUTARIA_ITENS, and shows the rows in a grid and
' navigation bar that share one BindingSource. When opened from frm_Grade_Tributaria_Itens, it
' limits results to the grade typed on that form and returns the picked row's CD_ID through
' Codigo_Pesquisado. The shared variables frm_Chamou and frm_Nome identify the caller. They are
' filled before the first search and cleared when the form closes. On Shown, the saved field and
' method indexes are applied, which fires the combo handlers in a set order.
Imports System.Windows.Forms

Public Class frm_PesqGrade_Tributaria_Itens

    Private Sub Carrega_Imagens()
        '
        Try
            Nav_Bar.ImageList = frm_Principal.img_Menus

            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub Pesquisar()
        '
        Try

            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            Dim Ds_Dados As New DataSet
            Dim Filtro As String
            Dim Filtro2 As String
            Dim Sql As String
            Dim Bd_Pesquisas As New BindingSource

            If Get_Texto_Pesquisa(txt_Texto, True) = False Then
                Exit Sub
            End If

            ' CD_GRADE > 0 is the base condition, so every later term can be appended as " AND
            ' (...)". With caller frm_Grade_Tributaria_Itens and ed_Grade "12", the filter becomes
            ' "(CD_GRADE > 0) AND (CD_GRADE = 12)".
            Filtro = "(CD_GRADE > 0)"

            Select Case frm_Chamou
                Case "frm_Grade_Tributaria_Itens"
                    Filtro = Filtro & " AND (CD_GRADE = " & Val(frm_Grade_Tributaria_Itens.ed_Grade.Text) & ")"
            End Select

            If Trim(txt_Texto.Text) <> "" Then
                ' Single quotes are doubled so the text stays inside the SQL string literal. The
                ' numeric cases use Val on the raw text instead, so "12a" gives 12 and "abc" gives
                ' 0.
                Dim Texto_Filtro As String = Replace(txt_Texto.Text, "'", "''")
                ' Each index matches a field in cmb_Campos. For example, index 2 with method 0 and
                ' text "ABC" appends " AND (DS_CME_ENTRADA Like 'ABC%')", while method 1 appends
                ' "Like '%ABC%'". Index 0 (UF) is always an exact match.
                Select Case cmb_Campos.SelectedIndex
                    Case 0
                        Filtro = Filtro & " AND (DS_UF = '" & Texto_Filtro & "')"
                    Case 1
                        Filtro = Filtro & " AND (CD_CME_ENTRADA = " & Val(txt_Texto.Text) & ")"
                    Case 2
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Filtro = Filtro & " AND (DS_CME_ENTRADA Like '" & Texto_Filtro & "%')"
                        Else
                            Filtro = Filtro & " AND (DS_CME_ENTRADA Like '%" & Texto_Filtro & "%')"
                        End If
                    Case 3
                        Filtro = Filtro & " AND (CD_CME_SAIDA = " & Val(txt_Texto.Text) & ")"
                    Case 4
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Filtro = Filtro & " AND (DS_CME_SAIDA Like '" & Texto_Filtro & "%')"
                        Else
                            Filtro = Filtro & " AND (DS_CME_SAIDA Like '%" & Texto_Filtro & "%')"
                        End If
                    Case 5
                        Filtro = Filtro & " AND (CD_CLASSIFICACAO = " & Val(txt_Texto.Text) & ")"
                    Case 6
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Filtro = Filtro & " AND (DS_CLASSIFICACAO Like '" & Texto_Filtro & "%')"
                        Else
                            Filtro = Filtro & " AND (DS_CLASSIFICACAO Like '%" & Texto_Filtro & "%')"
                        End If
                End Select
            End If

            ' Runs for any selected field whenever method 1 is chosen, including UF, whose method
            ' combo is disabled but keeps its last index.
            If cmb_Metodo.SelectedIndex = 1 Then

                Filtro = Monta_Filtro_Like(Filtro, txt_Texto)

            End If

            Filtro = Filtro_Binding_Source_Pesquisa(Filtro)

            ' The whole filter is wrapped in one pair of parentheses before WHERE. Results come
            ' ordered by UF, and the user's saved ordering may then be applied on the
            ' BindingSource.
            Sql = "SELECT * FROM DBO.SEL_GRADE_TRIBUTARIA_ITENS WHERE (" & Filtro & ")" & " ORDER BY DS_UF"

            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            ' DoEvents lets the status text paint before the query blocks the UI thread.
            Application.DoEvents()

            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(Sql, Ds_Dados, "SEL_GRADE_TRIBUTARIA_ITENS", 0)

            Bd_Pesquisas.DataSource = Ds_Dados
            ' If the named table is absent from the DataSet, Tables returns Nothing, the property
            ' access throws, and the Catch reports it.
            Bd_Pesquisas.DataMember = Ds_Dados.Tables("SEL_GRADE_TRIBUTARIA_ITENS").TableName

            Call Ordenar_Dados_Configuracao_Usuario(Bd_Pesquisas)

            ' The navigation bar and the grid are bound to the same BindingSource, so moving in
            ' one moves the current row in the other.
            Nav_Bar.BindingSource = Bd_Pesquisas
            dgv_Pesquisa.DataSource = Bd_Pesquisas

            ' An empty result only shows a message. The grid keeps the empty binding, and the form
            ' stays open for a new search.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhuma Registro Localizado." & vbCr &
                       "Verifique seus Critérios de Pesquisa.",
                       vbInformation,
                       My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            Call Loading_Fim(False)

            Filtro = String.Empty
            Filtro2 = String.Empty

            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub Multi_Selecao()
        '
        Try

            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            st_Pesquisa.Text = "Aguarde... Selecionando Dados."
            Application.DoEvents()

            Select Case frm_Chamou
                Case ""
            End Select

            Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub Selecionar()
        '
        Try

            ' With no rows there is nothing to pick, so the form stays open.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            st_Pesquisa.Text = "Aguarde... Selecionando Dados."
            Application.DoEvents()

            Select Case frm_Chamou
                Case "frm_Grade_Tributaria_Itens"
                    ' Only this caller receives a value. CLng on a null CD_ID throws, the Catch
                    ' reports it, and Close is skipped. Any other caller just closes the form.
                    Codigo_Pesquisado = CLng(dgv_Pesquisa.CurrentRow.Cells("CD_ID").Value)
            End Select

            Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub Alinha_Header()
        Try
            ' The DS_UF column must already exist in the grid's designer columns, or the lookup
            ' throws.
            dgv_Pesquisa.Columns("DS_UF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Turned off before any DataSource is set, so binding the query result uses only the
            ' designer columns.
            dgv_Pesquisa.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Texto.GotFocus
        '
        Try
            ' The status text names the field the typed text will be matched against.
            Call ComFocus(Me, txt_Texto, "", 0)

            Select Case cmb_Campos.SelectedIndex
                Case 0
                    st_Pesquisa.Text = "UF."
                Case 1
                    st_Pesquisa.Text = "Código Natureza Entrada."
                Case 2
                    st_Pesquisa.Text = "Descrição Natureza Entrada."
                Case 3
                    st_Pesquisa.Text = "Código Natureza Saída."
                Case 4
                    st_Pesquisa.Text = "Descrição Natureza Saída."
                Case 5
                    st_Pesquisa.Text = "Código Classificação."
                Case 6
                    st_Pesquisa.Text = "Descrição Classificação."
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Texto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Texto.LostFocus
        Call SemFocus(Me, txt_Texto, 1)
    End Sub
    Private Sub txt_Texto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Texto.KeyDown
        '
        Try
            If e.KeyCode = Keys.Enter Then

                ' Enter in the text box runs the search directly, without waiting for the
                ' form-level key handler.
                Call Pesquisar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Texto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Texto.KeyPress
        '
        Try

            Select Case cmb_Campos.SelectedIndex
                ' Indexes 1, 3 and 5 are the code fields, which Pesquisar compares with Val. Their
                ' keystrokes go through Numeros, and every other field goes through Letras.
                Case 1, 3, 5
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                Case Else
                    e.KeyChar = CChar(Letras(e.KeyChar, False))
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqGrade_Tributaria_Itens_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Clearing the shared caller names keeps the next search form opened from inheriting a
            ' stale caller.
            frm_Nome = String.Empty
            frm_Chamou = String.Empty
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub frm_PesqGrade_Tributaria_Itens_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Shift is a Boolean, so comparing it with 0 means the search key pressed without
            ' Shift.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                Pesquisar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub frm_PesqGrade_Tributaria_Itens_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Select Case Asc(e.KeyChar)
                ' Enter (13) is marked handled at form level. Escape (27) closes the form.
                Case 13
                    e.Handled = True
                Case 27
                    Me.Close()
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        Try
            ' Changing the method re-runs the search only when there is text. When the method is
            ' set on Shown, the text has just been cleared by the field change, so no automatic
            ' search happens.
            If Trim(txt_Texto.Text) <> "" Then
                Call Pesquisar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged
        '
        Try
            Select Case cmb_Campos.SelectedIndex
                Case 0
                    ' UF is matched exactly, so the match method does not apply to it.
                    cmb_Metodo.Enabled = False
                Case Else
                    cmb_Metodo.Enabled = True
            End Select

            ' Clearing the text keeps input typed for the previous field (for example letters)
            ' from being applied to a numeric code field.
            txt_Texto.Text = ""
            txt_Texto.Focus()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub frm_PesqGrade_Tributaria_Itens_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Runs on Load, before any data is bound, so the grid column settings are in place for the
        ' first search.
        Call Alinha_Header()
    End Sub
    Private Sub frm_PesqGrade_Tributaria_Itens_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try

            Call Carrega_Imagens()

            Call Dicas_BarraMenu(Me, Nav_Bar)

            Call Carrega_Configuracoes_Formulario(Me)

            ' Same fallback as in Pesquisar, so frm_Chamou names a caller before any search can
            ' run.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            ' Setting the field first fires cmb_Campos_SelectedIndexChanged, which clears the text
            ' and sets whether the method combo is enabled. Setting the method afterwards
            ' therefore finds empty text and does not search.
            cmb_Campos.SelectedIndex = Codigo_Campo
            cmb_Metodo.SelectedIndex = Convert.ToInt32(X_Metodo)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' The button sends the configured search key instead of calling Pesquisar, so the
            ' search goes through the same key path as the keyboard shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click
        Try
            ' This button selects the current row through the same path as a double-click or Enter
            ' in the grid.
            Call Selecionar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            Me.Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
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
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            ' Passes both the base table name and the view name that Pesquisar queries.
            Call Informacao_Tabelas(Me, "TBL_GRADE_TRIBUTARIA_ITENS", "SEL_GRADE_TRIBUTARIA_ITENS")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
