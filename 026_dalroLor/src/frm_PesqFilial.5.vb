' Search form that lets the user pick a search field and a match method, type text and run
' Pesquisar, then hand the chosen grid rows back to the form that opened it. Pesquisar can be
' started by Enter in the text box, by the Cd_Pesquisar key on the form, by the search button
' (which replays that key through SendKeys), or by a change of method while text is present.
' Choosing rows goes through Selecionar, from a double-click, Enter in the grid or the
' multi-select button. The report helpers act only when the shared frm_Chamou starts with
' "frm_Rel_". They write CD_FILIAL and DS_FILIAL values into the active MDI child's controls named
' by txt_Relatorio and lbl_Relatorio.
Partial Public Class frm_PesqFilial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the current row's CD_FILIAL into the control named by txt_Relatorio and its DS_FILIAL
    ''' into the one named by lbl_Relatorio, on a report form that is the active MDI child.
    ''' </summary>
    Private Sub Selecionar_Relatorios()
        Dim Obj As Object
        Try
            ' "frm_Rel_" is eight characters, so this checks the exact prefix of the caller's
            ' name, and other callers are left untouched.
            If Mid(frm_Chamou, 1, 8) = "frm_Rel_" Then
                ' The walk goes only three levels deep: top-level Panels, the GroupBoxes or Panels
                ' inside them, and their direct children, so a target control nested any deeper is
                ' never reached.
                For Each Obj In frm_Principal.ActiveMdiChild.Controls
                    If TypeName(Obj) = "Panel" Then
                        For Each ctrl As Object In Obj.Controls
                            If TypeName(ctrl) = "GroupBox" Or TypeName(ctrl) = "Panel" Then
                                For Each objd As Object In ctrl.Controls
                                    Dim nome As Object = objd.Name
                                    If nome = txt_Relatorio Then
                                        ' If the grid has no current row, CurrentRow is Nothing,
                                        ' this throws, and the Catch reports it.
                                        objd.Text = dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value

                                        ' Passing an empty message for the control that was just
                                        ' filled is how its error mark is reset.
                                        Call Provider_Erro(frm_Principal.ErrorProvider, objd, "", ErrorIconAlignment.MiddleLeft)
                                    ElseIf nome = lbl_Relatorio Then
                                        objd.Text = dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            ' Each handler reports failures in the same way, adding the running method's name,
            ' which it gets by reflection, to the exception text.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same traversal as Selecionar_Relatorios, but it builds a semicolon-separated list from every
    ''' selected grid row.
    ''' </summary>
    Private Sub Multi_Selecao_Relatorios()
        Dim Obj As Object
        Try
            If Mid(frm_Chamou, 1, 8) = "frm_Rel_" Then
                For Each Obj In frm_Principal.ActiveMdiChild.Controls
                    If TypeName(Obj) = "Panel" Then
                        For Each ctrl As Object In Obj.Controls
                            If TypeName(ctrl) = "GroupBox" Or TypeName(ctrl) = "Panel" Then
                                For Each objd As Object In ctrl.Controls
                                    Dim nome As Object = objd.Name
                                    If nome = txt_Relatorio Then
                                        objd.Text = ""
                                        ' Rows are visited by index, so the list follows grid
                                        ' order and not the order of clicks. For example, if rows
                                        ' 2 and 0 are selected with codes 7 and 3, the text
                                        ' becomes "3;7;".
                                        For Cont As Integer = 0 To dgv_Pesquisa.RowCount - 1
                                            If dgv_Pesquisa.Rows(Cont).Selected = True Then
                                                objd.Text = objd.Text & dgv_Pesquisa.Rows(Cont).Cells("CD_FILIAL").Value & ";"
                                            End If
                                        Next
                                        ' This drops the trailing ";" (for example "3;7;" becomes
                                        ' "3;7"). With no row selected the text is empty, the
                                        ' length passed to Mid is -1, Mid throws
                                        ' ArgumentException, and the Catch handles it.
                                        objd.Text = Mid(objd.Text, 1, Len(objd.Text) - 1)
                                        Call Provider_Erro(frm_Principal.ErrorProvider, objd, "", ErrorIconAlignment.MiddleLeft)
                                    ElseIf nome = lbl_Relatorio Then
                                        ' With several codes there is no single description to
                                        ' show, so the label gets a fixed marker text.
                                        objd.Text = "SELEÇÃO MULTIPLA"
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqFilial_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Clearing both shared names lets the next Shown take frm_Chamou again from frm_Nome
            ' instead of keeping a stale caller.
            frm_Nome = String.Empty
            frm_Chamou = String.Empty
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqFilial_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' e.Handled stays False, so the key keeps moving through normal handling after the
            ' search runs. The search key with Shift held is ignored here.
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                Call Pesquisar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqFilial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' The Keys values for Escape and Enter equal the character codes 27 and 13, so they
            ' can be compared with Asc of the typed character.
            Select Case Microsoft.VisualBasic.Asc(e.KeyChar)
                Case Windows.Forms.Keys.Escape
                    Me.Close()
                    Exit Select
                Case Windows.Forms.Keys.Enter
                    ' Marking Enter as handled stops the character itself from being processed,
                    ' while the KeyDown handlers still react to the Enter key.
                    e.Handled = True
                    Exit Select
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alinha_Header()
        Try
            ' The column must already exist when the form loads; if the lookup throws, the next
            ' line is skipped too.
            dgv_Pesquisa.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Turning off auto-generation keeps data binding from adding columns next to the ones
            ' already set up on the grid.
            dgv_Pesquisa.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        Try
            ' A new method only reruns the search when there is text to search with.
            If Trim(txt_Texto.Text) <> "" Then
                Call Pesquisar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmb_Campos.SelectedIndexChanged
        Try
            ' Index 0 is the code field, for which the match method does not apply, so its combo
            ' is disabled.
            Select Case cmb_Campos.SelectedIndex
                Case 0
                    cmb_Metodo.Enabled = False
                Case Else
                    cmb_Metodo.Enabled = True
            End Select
            txt_Texto.Text = ""
            ' Giving focus here fires txt_Texto_GotFocus, which refreshes the status-bar hint for
            ' the newly chosen field.
            txt_Texto.Focus()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Texto.KeyDown
        Try
            ' Key code 13 is Enter.
            If e.KeyCode = 13 Then
                Call Pesquisar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Texto.KeyPress
        Try
            Select Case cmb_Campos.SelectedIndex
                Case 0
                    ' The typed character is swapped for whatever Numeros or Letras return for it,
                    ' depending on the selected field. Other fields leave the character unchanged.
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                Case 1
                    e.KeyChar = Letras(e.KeyChar, False)
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Texto.GotFocus
        Try
            Call ComFocus(Me, txt_Texto, "", 0)
            Select Case cmb_Campos.SelectedIndex
                Case 0
                    sta_Info.Text = "Código da Empresa."
                Case 1
                    sta_Info.Text = "Nome da Empresa."
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqFilial_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' There is no Try here because Alinha_Header traps its own errors.
        Call Alinha_Header()
    End Sub

    Private Sub frm_PesqFilial_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, Nav_Bar)
            Call Carrega_Configuracoes_Formulario(Me)
            ' When no caller has been recorded, the current form name stands in for it, so the
            ' report check in the selection helpers has a name to test.
            If frm_Chamou = String.Empty Then
                frm_Chamou = frm_Nome
            End If
            ' Setting the field index fires cmb_Campos_SelectedIndexChanged, which clears
            ' txt_Texto. The method change on the next line therefore finds empty text and does
            ' not start a search. Either event fires only if the index actually changes.
            cmb_Campos.SelectedIndex = Codigo_Campo
            cmb_Metodo.SelectedIndex = Convert.ToInt32(X_Metodo)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Texto.LostFocus
        Try
            Call SemFocus(Me, txt_Texto, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' The click is turned back into the search key so that it takes the same route through
            ' frm_PesqFilial_KeyDown as the keyboard shortcut, and Shift is not sent, so it passes
            ' that handler's check.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_MultiSelecao_Click(sender As Object, e As System.EventArgs) Handles btn_MultiSelecao.Click
        Try
            Call Selecionar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            Me.Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgv_Pesquisa.CellFormatting
        ' Only the X_ATIVA_PESQUISA cell is painted red, and only when its shown value is "Não".
        ' Nothing values are skipped so that ToString is never called on them.
        If dgv_Pesquisa.Columns(e.ColumnIndex).Name = "X_ATIVA_PESQUISA" Then
            If Not e.Value Is Nothing Then
                If e.Value.ToString = "Não" Then
                    e.CellStyle.BackColor = Color.Red
                End If
            End If
        End If
    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As System.EventArgs) Handles dgv_Pesquisa.DoubleClick
        ' There is no Try here, so an exception from Selecionar is not routed to Trata_Erros by
        ' this handler.
        Call Selecionar()
    End Sub

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Call Selecionar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            ' The table name and the procedure name are passed as fixed strings, so this button
            ' always describes the same source, whatever is searched.
            Informacao_Tabelas(Me, "TBL_EMPRESAS_FILIAIS", "SEL_EMPRESAS_FILIAIS_PESQUISA")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
