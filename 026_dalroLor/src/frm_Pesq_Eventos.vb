' Provides an event search screen that queries the SEL_ENTIDADES_EVENTOS view and returns the
' chosen event codes to the form that opened it. Pesquisar builds a WHERE clause from a
' permitted-events filter, the period shown in the main form's status text, and the field and
' match-method combos, then binds the result to the grid and navigator. Double-click, Enter or the
' selection button runs Selecionar, which writes one code, or several codes joined by ";", into
' the caller's text and label controls and closes the form. Shared state lives in Variaveis: Shown
' restores the combos from Codigo_Campo and X_Metodo, and FormClosed clears Codigo_Campo and
' frm_Nome.
Imports dalroLor.Funcoes

Public Class frm_Pesq_Eventos

    Dim Filtro_Importacao As String
    Dim X_Pesquisou As Boolean = False
    ''' <summary>
    ''' Name of the text control on the active MDI child that receives the event code or codes;
    ''' Selecionar sets it before the report-marking routines compare control names against it.
    ''' </summary>
    Dim txt_Relatorio As String
    ''' <summary>
    ''' Name of the label control that is paired with txt_Relatorio; it is set at the same point and
    ''' matched the same way.
    ''' </summary>
    Dim lbl_Relatorio As String
    Dim First_Select = True


    ''' <summary>
    ''' Icons are taken from the main form's shared image list by position; a missing image goes to
    ''' Trata_Erros instead of stopping the form's Shown sequence.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            Me.Nav_Bar.ImageList = frm_Principal.img_Menus

            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_MultiSelecao.Image = frm_Principal.img_Menus.Images.Item(11)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Builds and runs the search query; it is reached from the search key, Enter in the text box
    ''' and a change of match method.
    ''' </summary>
    Private Sub Pesquisar()

        Try

            ' When no caller was recorded, frm_Nome is used so that the selection routines can
            ' still dispatch on frm_Chamou.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            Dim X_Where As String
            Dim ds_Geral As New DataSet
            Dim bs_Pesquisa As New BindingSource
            Dim XX_String As String = ""

            '-----------------------------//------------------------------
            '-- FILTRO GLOBAL DE PESQUISAS (B.O.) - INICIO
            XX_String = Carregar_Filtro_Eventos_Permitidos("frm_Clientes_Eventos")
            ' Every query keeps CD_EVENTO > 0; the permitted-events filter is appended with AND
            ' only when it returns non-blank text.
            If Trim(XX_String) <> "" Then
                X_Where = "(CD_EVENTO > 0) AND " & XX_String
            Else
                X_Where = "(CD_EVENTO > 0)"
            End If
            '-- FILTRO GLOBAL DE PESQUISAS (B.O.) - FINAL
            '-----------------------------//------------------------------

            If Not Get_Texto_Pesquisa(txt_Texto, True) Then Exit Sub

            ' The period is read by position from the status text: characters 1 to 10 are the
            ' start date and up to 24 characters from position 14 are the end date. Both must
            ' parse as dates, or no period limit is added. Dates are sent as yyyy-MM-dd, with SQL
            ' Server style 102.
            If IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) And IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)) Then
                X_Where = X_Where & " AND" &
                          " (DT_EVENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") & "', 102)" &
                          " AND CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") & "', 102))"
            End If

            If Trim(txt_Texto.Text) <> "" Then

                ' Single quotes are doubled so the typed text can sit inside the SQL string
                ' literals built below.
                Dim X_Texto As String = Replace(txt_Texto.Text, "'", "''")

                ' The indexes follow the item order of cmb_Campos, the same order used by the
                ' hints in txt_Texto_GotFocus.
                Select Case cmb_Campos.SelectedIndex

                    Case 0 'Código Evento
                        ' Val yields 0 for non-numeric text, so typing "abc" produces CD_EVENTO =
                        ' 0, which together with CD_EVENTO > 0 returns no rows.
                        X_Where = X_Where & " AND (CD_EVENTO = " & Val(X_Texto) & ")"
                    Case 1 'Nome Cliente
                        ' Method index 0 matches values that start with the text ('text%'); any
                        ' other index matches values that contain it ('%text%').
                        If cmb_Metodo.SelectedIndex = 0 Then
                            X_Where = X_Where & " AND (DS_ENTIDADE Like '" & X_Texto & "%')"
                        Else
                            X_Where = X_Where & " AND (DS_ENTIDADE Like '%" & X_Texto & "%')"
                        End If
                    Case 2 'Data Evento
                        ' If Format_Data returns False, the search stops without querying;
                        ' otherwise the box's text is parsed as a single event date.
                        If Not Format_Data(txt_Texto, txt_Texto.Text) Then Exit Sub
                        X_Where = X_Where & " AND DT_EVENTO = CONVERT(DATETIME, '" & Format(CDate(txt_Texto.Text), "yyyy-MM-dd") & "', 102)"
                    Case 3 'Codigo Cliente
                        ' As with the event code, non-numeric input becomes 0 through Val.
                        X_Where = X_Where & " AND (CD_ENTIDADE =" & Val(X_Texto) & ")"
                    Case 4 'Prioridade
                        If cmb_Metodo.SelectedIndex = 0 Then
                            X_Where = X_Where & " AND (DS_PRIORIDADE Like '" & X_Texto & "%')"
                        Else
                            X_Where = X_Where & " AND (DS_PRIORIDADE Like '%" & X_Texto & "%')"
                        End If


                    Case 5 'Motivo
                        If cmb_Metodo.SelectedIndex = 0 Then
                            X_Where = X_Where & " AND (DS_OBJETIVO Like '" & X_Texto & "%')"
                        Else
                            X_Where = X_Where & " AND (DS_OBJETIVO Like '%" & X_Texto & "%')"
                        End If
                    ' cmb_Campos_SelectedIndexChanged disables the method combo for this field,
                    ' but the combo keeps its last index, so either LIKE pattern can still apply
                    ' here.
                    Case 6 'Código do Usuário
                        If cmb_Metodo.SelectedIndex = 0 Then
                            X_Where = X_Where & " AND (CD_USUARIO_EVENTO Like '" & X_Texto & "%')"
                        Else
                            X_Where = X_Where & " AND (CD_USUARIO_EVENTO Like '%" & X_Texto & "%')"
                        End If
                    Case 7 'Login do Usuário
                        If cmb_Metodo.SelectedIndex = 0 Then
                            X_Where = X_Where & " AND (DS_LOGIN_USUARIO_EVENTO Like '" & X_Texto & "%')"
                        Else
                            X_Where = X_Where & " AND (DS_LOGIN_USUARIO_EVENTO Like '%" & X_Texto & "%')"
                        End If

                End Select

            End If

            ' For the "contains" method, the whole clause is also passed through Monta_Filtro_Like
            ' together with the text box.
            If cmb_Metodo.SelectedIndex = 1 Then
                X_Where = Monta_Filtro_Like(X_Where, txt_Texto)
            End If

            ' The clause gets one more pass through Filtro_Binding_Source_Pesquisa before it is
            ' placed in the query.
            X_Where = Filtro_Binding_Source_Pesquisa(X_Where)

            ' The newest events come first in the query result.
            Dim X_Pesquisa As String = "SELECT * FROM DBO.SEL_ENTIDADES_EVENTOS WHERE " & X_Where & " ORDER BY DT_EVENTO DESC"

            Call Loading_Inicia(False)

            ' The table name given here must match the one used for DataMember below, or the
            ' lookup in Tables returns nothing.
            Set_Data_Pesquisa(X_Pesquisa, ds_Geral, "SEL_ENTIDADES_EVENTOS", 0)

            bs_Pesquisa.DataSource = ds_Geral
            bs_Pesquisa.DataMember = ds_Geral.Tables("SEL_ENTIDADES_EVENTOS").TableName

            ' The user's saved ordering is applied to the BindingSource after its DataMember is
            ' set.
            Call Ordenar_Dados_Configuracao_Usuario(bs_Pesquisa)

            ' The navigator and the grid share one BindingSource, so moving in either one moves
            ' the current row in both.
            Nav_Bar.BindingSource = bs_Pesquisa
            dgv_Pesquisa.DataSource = bs_Pesquisa

            ' With no rows the user gets a message; otherwise focus goes to the grid so that Enter
            ' selects a row at once.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", vbInformation, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            Call Loading_Fim(False)

            X_Where = String.Empty
            XX_String = String.Empty

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Fills frm_Rel_Cadastros.txt_Evento with the CD_EVENTO of every selected row, separated by
    ''' ";", and marks the label as a multiple selection. The form closes afterwards even when the
    ''' grid is empty or the caller is not matched.
    ''' </summary>
    Private Sub Multi_Selecao()

        Try

            Dim intctrl As Integer = 0

            If dgv_Pesquisa.RowCount > 0 Then

                ' Only the report caller key is handled; for any other caller the form simply
                ' closes.
                Select Case Variaveis.frm_Chamou

                    Case "frm_Rel_Cadastros_Entidades_Clientes_Evento"

                        frm_Rel_Cadastros.txt_Evento.Text = ""

                        For intctrl = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(intctrl).Selected = True Then
                                frm_Rel_Cadastros.txt_Evento.Text = frm_Rel_Cadastros.txt_Evento.Text & dgv_Pesquisa.Rows(intctrl).Cells("CD_EVENTO").Value & ";"
                                frm_Rel_Cadastros.lbl_Evento.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next

                        ' The trailing separator is removed, so codes 5 and 9 give "5;9;" and then
                        ' "5;9". Selecionar calls this only when more than one row is selected, so
                        ' the text is never empty here.
                        frm_Rel_Cadastros.txt_Evento.Text = Mid(frm_Rel_Cadastros.txt_Evento.Text, 1, Len(frm_Rel_Cadastros.txt_Evento.Text) - 1)

                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Cadastros.txt_Evento, "", ErrorIconAlignment.MiddleLeft)
                        ' Tab is sent after the box is filled so that focus moves on from it once
                        ' this form closes.
                        SendKeys.Send("{TAB}")

                End Select

            End If

            Me.Close()

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Single entry point for double-click, Enter in the grid and the selection button. It first
    ''' names the target controls, then picks the multiple or single path from the count of selected
    ''' rows.
    ''' </summary>
    Private Sub Selecionar()

        Try

            If dgv_Pesquisa.RowCount > 0 Then

                Select Case Variaveis.frm_Chamou

                    Case "frm_Rel_Cadastros_Entidades_Clientes_Evento"

                        txt_Relatorio = "txt_Evento"
                        lbl_Relatorio = "lbl_Evento"

                        ' With more than one row selected, the codes go both to frm_Rel_Cadastros
                        ' and to the matching controls on the active MDI child.
                        If dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Call Multi_Selecao()
                            Call Multi_Selecao_Relatorios()
                            ' Exit Select skips the single-row path, and execution still reaches
                            ' Me.Close below.
                            Exit Select
                        End If

                        ' The single path reads CurrentRow rather than the selection, and the
                        ' label receives the same code as the text box.
                        frm_Rel_Cadastros.txt_Evento.Text = dgv_Pesquisa.CurrentRow.Cells("CD_EVENTO").Value
                        frm_Rel_Cadastros.lbl_Evento.Text = dgv_Pesquisa.CurrentRow.Cells("CD_EVENTO").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Cadastros.txt_Evento, "", ErrorIconAlignment.MiddleLeft)

                        ' The same code is also written into whichever controls on the active MDI
                        ' child carry the names set above.
                        Call Selecionar_Relatorios()

                        SendKeys.Send("{TAB}")

                End Select

            End If

            Me.Close()

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Copies the current row's code into the controls named txt_Relatorio and lbl_Relatorio. The
    ''' search covers top-level Panels of the active MDI child, their GroupBox or Panel children,
    ''' and the direct children of those; controls nested deeper or outside a Panel are not reached.
    ''' </summary>
    Private Sub Selecionar_Relatorios()

        'Marca os Eventos Selecionados no Relatório Solicitado
        'sempre dentro de um Painel no formulário Ativo.

        Try

            ' "frm_Rel_" is eight characters long, so only callers whose names begin with that
            ' prefix are processed.
            If Mid(frm_Chamou, 1, 8) = "frm_Rel_" Then

                For Each X_Controles As Object In frm_Principal.ActiveMdiChild.Controls
                    If TypeName(X_Controles) = "Panel" Then
                        For Each X_Objetos In X_Controles.Controls
                            If TypeName(X_Objetos) = "GroupBox" Or TypeName(X_Objetos) = "Panel" Then
                                For Each X_Objeto In X_Objetos.Controls
                                    ' The names are compared at run time through late binding on
                                    ' Object, so a matching control of any type is accepted.
                                    Select Case X_Objeto.Name

                                        Case txt_Relatorio

                                            X_Objeto.Text = dgv_Pesquisa.CurrentRow.Cells("CD_EVENTO").Value
                                            Call Provider_Erro(frm_Principal.ErrorProvider, X_Objeto, "", ErrorIconAlignment.MiddleLeft)

                                        Case lbl_Relatorio

                                            X_Objeto.Text = dgv_Pesquisa.CurrentRow.Cells("CD_EVENTO").Value

                                    End Select
                                Next
                            End If
                        Next
                    End If
                Next

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Uses the same three-level traversal as Selecionar_Relatorios, but the text control receives
    ''' all selected codes joined by ";" and the label receives the multiple-selection caption.
    ''' </summary>
    Private Sub Multi_Selecao_Relatorios()

        'Marca os Eventos Selecionados no Relatório Solicitado (Multi Seleção de Eventos)
        'sempre dentro de um Painel no formulário Ativo.

        Try

            If Mid(frm_Chamou, 1, 8) = "frm_Rel_" Then

                For Each X_Controles As Object In frm_Principal.ActiveMdiChild.Controls
                    If TypeName(X_Controles) = "Panel" Then
                        For Each X_Objetos In X_Controles.Controls
                            If TypeName(X_Objetos) = "GroupBox" Or TypeName(X_Objetos) = "Panel" Then
                                For Each X_Objeto In X_Objetos.Controls
                                    Select Case X_Objeto.Name

                                        Case txt_Relatorio

                                            X_Objeto.Text = ""
                                            For intctrl = 0 To dgv_Pesquisa.RowCount - 1
                                                If dgv_Pesquisa.Rows(intctrl).Selected = True Then
                                                    X_Objeto.Text = X_Objeto.Text & dgv_Pesquisa.Rows(intctrl).Cells("CD_EVENTO").Value & ";"
                                                End If
                                            Next

                                            ' The trailing ";" is removed; this runs only after
                                            ' Selecionar has seen more than one selected row, so
                                            ' the text holds at least two codes.
                                            X_Objeto.Text = Mid(X_Objeto.Text, 1, Len(X_Objeto.Text) - 1)
                                            Call Provider_Erro(frm_Principal.ErrorProvider, X_Objeto, "", ErrorIconAlignment.MiddleLeft)

                                        Case lbl_Relatorio

                                            X_Objeto.Text = "SELEÇÃO MULTIPLA"

                                    End Select
                                Next
                            End If
                        Next
                    End If
                Next

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Runs from Load, before any binding. Turning off AutoGenerateColumns keeps the grid to its
    ''' designer columns when the DataSet is bound.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Pesquisa.Columns.Item("CD_EVENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa.AutoGenerateColumns = False

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Shows a hint for the field being searched, using the same index order as the cases in
    ''' Pesquisar.
    ''' </summary>
    Private Sub txt_Texto_GotFocus(sender As Object, e As EventArgs) Handles txt_Texto.GotFocus

        Try

            ComFocus(Me, txt_Texto, "", 0)

            Select Case cmb_Campos.SelectedIndex
                Case 0
                    st_Pesquisa.Text = "Codigo do Evento."
                Case 1
                    st_Pesquisa.Text = "Nome do Cliente."
                Case 2
                    st_Pesquisa.Text = "Data do Evento."
                Case 3
                    st_Pesquisa.Text = "Código do Cliente."
                Case 4
                    st_Pesquisa.Text = "Prioridade."
                Case 5
                    st_Pesquisa.Text = "Motivo."
                Case 6
                    st_Pesquisa.Text = "Código do Usuário do Evento."
                Case 7
                    st_Pesquisa.Text = "Login do Usuário do Evento."
            End Select

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Resets the field index and caller name so that the next Shown starts at field 0. frm_Chamou
    ''' is left unchanged here.
    ''' </summary>
    Private Sub frm_Pesq_Contatos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        Try
            Codigo_Campo = 0
            frm_Nome = String.Empty
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Pesq_Eventos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            ' The configured search key without Shift runs the search; btn_Pesquisar_Click sends
            ' this same key so both routes share this handler.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                Call Pesquisar()
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Pesq_Eventos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try

            Select Case Asc(e.KeyChar)

                Case 13   'VK_ENTER

                    ' Enter is marked handled so the character goes no further; Enter in the text
                    ' box and in the grid is acted on in their KeyDown handlers.
                    e.Handled = True

                ' Character code 27 (Esc) closes the form.
                Case 27
                    Me.Close()
            End Select

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Texto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Texto.KeyDown

        Try

            ' Enter in the search box runs the search directly.
            If e.KeyCode = Keys.Enter Then
                Call Pesquisar()
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Texto.KeyPress

        Try

            ' Fields 1, 2, 3, 4, 5 and 7 filter keystrokes through Letras; fields 0 and 6 pass the
            ' character code through Numeros and convert the result back to a character.
            Select Case cmb_Campos.SelectedIndex

                Case 1, 2, 3, 4, 5, 7
                    e.KeyChar = Letras(e.KeyChar, False)
                Case Else
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

            End Select

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Metodo.SelectedIndexChanged


        Try

            ' A change of match method searches again only when text has been typed.
            If Trim(Me.txt_Texto.Text) <> "" Then
                Call Pesquisar()
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try


    End Sub

    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged

        Try

            ' The method combo is disabled for fields 2, 3 and 6. Pesquisar ignores the method for
            ' 2 and 3 but still reads it for 6.
            Select Case cmb_Campos.SelectedIndex
                Case 2, 3, 6
                    cmb_Metodo.Enabled = False
                Case Else
                    cmb_Metodo.Enabled = True
            End Select

            ' Moving focus to the box raises txt_Texto_GotFocus, which updates the hint for the
            ' new field.
            txt_Texto.Focus()

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Texto_LostFocus(sender As Object, e As EventArgs) Handles txt_Texto.LostFocus

        SemFocus(Me, txt_Texto, 1)

    End Sub

    Private Sub frm_Pesq_Eventos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Call Alinha_Header()

    End Sub

    ''' <summary>
    ''' The images, menu hints and saved form settings are loaded before the combo indexes are
    ''' restored. Setting cmb_Campos raises its handler, which enables or disables the method combo
    ''' and focuses the box; setting cmb_Metodo can start a search when text is present.
    ''' </summary>
    Private Sub frm_Pesq_Eventos_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        Try

            Call Carrega_Imagens()

            Call Dicas_BarraMenu(Me, Nav_Bar)

            Carrega_Configuracoes_Formulario(Me)

            If Variaveis.frm_Chamou = "" Then
                Variaveis.frm_Chamou = Variaveis.frm_Nome
            End If

            cmb_Campos.SelectedIndex = Variaveis.Codigo_Campo
            cmb_Metodo.SelectedIndex = Convert.ToInt32(Variaveis.X_Metodo)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click

        Try

            ' The configured search key is sent by its description in braces, so the click goes
            ' through frm_Pesq_Eventos_KeyDown.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click

        Try
            ' Selecionar decides for itself between the single and multiple paths, using the count
            ' of selected rows.
            Call Selecionar()
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)


        End Try
    End Sub


    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try

            Me.Close()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick

        ' This handler has no Try; Selecionar catches its own errors.
        Call Selecionar()

    End Sub

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown

        Try

            If e.KeyCode = Keys.Enter Then
                Call Selecionar()
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try

            ' Passes the table name and the view name queried by Pesquisar to the shared
            ' information routine.
            Informacao_Tabelas(Me, "TBL_ENTIDADES_EVENTOS", "SEL_ENTIDADES_EVENTOS")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
