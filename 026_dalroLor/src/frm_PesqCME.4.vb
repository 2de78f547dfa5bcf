' Search window for CME records. The user picks a field in cmb_Campos and a method in cmb_Metodo,
' types into txt_Texto and runs Pesquisar, and the results appear in dgv_Pesquisa. It shares the
' module-level frm_Nome and frm_Chamou with its caller: Shown falls back from frm_Chamou to
' frm_Nome, and FormClosed clears both. Choosing from the grid (double-click, Enter or the
' multi-select button) goes through Selecionar. The two *_Relatorios routines write the chosen
' code and description into controls of the active MDI child whose names match txt_Relatorio and
' lbl_Relatorio. Each Try block reports failures through Trata_Erros with the current method name
' appended.
Imports System.Reflection

Partial Public Class frm_PesqCME
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Points the nav bar at the main form's shared image list and gives each button a fixed image
    ''' by index, so these indices must stay in step with the order of frm_Principal.img_Menus.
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
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Selecionar_Relatorios()
        Try
            ' SELECIONA DADOS NO FORM QUE CHAMOU
            If Mid(frm_Chamou, 1, 8) = "frm_Rel_" Then
                ' Targets are looked up in whichever form is frm_Principal's active MDI child, and
                ' only two container levels deep: a Panel, then a GroupBox or Panel inside it.
                ' TypeName compares exact type names, so a derived container type is skipped.
                For Each pai In frm_Principal.ActiveMdiChild.Controls
                    If TypeName(pai) = "Panel" Then
                        For Each filho In pai.Controls
                            If TypeName(filho) = "GroupBox" Or TypeName(filho) = "Panel" Then
                                For Each neto In filho.Controls
                                    ' Controls are matched by name against txt_Relatorio and
                                    ' lbl_Relatorio, so the caller's field and label must carry
                                    ' exactly those names; they receive the current row's CD_CME
                                    ' and DS_CME.
                                    Select Case neto.Name
                                        Case txt_Relatorio
                                            neto.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                                            Provider_Erro(frm_Principal.ErrorProvider, neto, "", ErrorIconAlignment.MiddleLeft)
                                        Case lbl_Relatorio
                                            neto.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                                    End Select
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Multi_Selecao_Relatorios()
        Try
            ' SELECIONA DADOS NO FORM QUE CHAMOU
            If Mid(frm_Chamou, 1, 8) = "frm_Rel_" Then
                For Each pai In frm_Principal.ActiveMdiChild.Controls
                    If TypeName(pai) = "Panel" Then
                        For Each filho In pai.Controls
                            If TypeName(filho) = "GroupBox" Or TypeName(filho) = "Panel" Then
                                For Each neto In filho.Controls
                                    Select Case neto.Name
                                        Case txt_Relatorio
                                            neto.Text = ""
                                            ' Rows are visited in grid order, not in the order
                                            ' they were selected; for example, selected rows with
                                            ' codes 5 and 12 build "5;12;" before the trailing
                                            ' separator is cut.
                                            For i = 0 To dgv_Pesquisa.RowCount - 1
                                                If dgv_Pesquisa.Rows(i).Selected Then
                                                    neto.Text = neto.Text & dgv_Pesquisa.Rows(i).Cells("CD_CME").Value & ";"
                                                End If
                                            Next
                                            ' Drops the final ";" so that "5;12;" becomes "5;12".
                                            ' This assumes at least one row is selected: with
                                            ' empty text, Mid would get a length of -1 and the
                                            ' exception would go to the Catch below.
                                            neto.Text = Mid(neto.Text, 1, Len(neto.Text) - 1)
                                            Provider_Erro(frm_Principal.ErrorProvider, neto, "", ErrorIconAlignment.MiddleLeft)
                                        Case lbl_Relatorio
                                            neto.Text = "SELEÇÃO MULTIPLA"
                                    End Select
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alinha_Header()
        Try
            ' Columns are fetched by name, so each listed name must exist in the grid; a missing
            ' one stops the remaining lines and is reported by the Catch.
            dgv_Pesquisa.Columns("CD_CME").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_EXTENSAO_CONTABIL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_EXTENSAO_CONTABIL_AVISTA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_CFOP_C").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_CFOP_FORA_CONTRIBUINTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_CFOP_DENTRO_NAO_CONTRIBUINTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_CFOP_FORA_NAO_CONTRIBUINTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("X_ICMS_C").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("X_ICMS_NC").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("X_PIS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("X_COFINS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("X_ESTOQUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("X_INFORMAR_CONTA_CTB_ENTRADAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' With automatic generation off, binding a data source later adds no columns beyond
            ' those already defined in the grid.
            dgv_Pesquisa.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Texto.GotFocus
        Try

            ComFocus(Me, txt_Texto, "", 0)

            ' The status-bar hint follows the field chosen in cmb_Campos; an index outside 0 to 7
            ' leaves the previous hint in place.
            Select Case cmb_Campos.SelectedIndex
                Case 0 ' CODIGO
                    st_Pesquisa.Text = "Código da Natureza."

                Case 1 ' NOME
                    st_Pesquisa.Text = "Nome da Natureza."

                Case 2 ' EXTENSÃO COM PRAZO
                    st_Pesquisa.Text = "Extensão Contábil à Prazo."

                Case 3 ' EXTENSÃO À VISTA
                    st_Pesquisa.Text = "Extensão Contábil à Vista."

                Case 4 ' CFOP DUF
                    st_Pesquisa.Text = "CFOP DUF Contribuinte."

                Case 5 ' CFOP FUF
                    st_Pesquisa.Text = "CFOP FUF Contribuinte."

                Case 6 ' CFOP DUF
                    st_Pesquisa.Text = "CFOP DUF não Contribuinte."

                Case 7 ' CFOP FUF
                    st_Pesquisa.Text = "CFOP FUF não Contribuinte."

            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Texto.LostFocus

        ' SemFocus pairs with the ComFocus call made when the box gains focus.
        SemFocus(Me, txt_Texto, 1)

    End Sub

    Private Sub txt_Texto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Texto.KeyDown
        Try
            ' Enter in the search box starts a search directly, while Enter in the grid selects
            ' instead.
            If e.KeyCode = Keys.Enter Then
                Pesquisar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Texto.KeyPress
        Try
            ' For index 0 and indexes 2 through 7, each keystroke goes through Numeros as its
            ' character code, and the result is converted back to a Char. Index 1 and any other
            ' index go through Letras instead.
            Select Case cmb_Campos.SelectedIndex
                Case 0, 2 To 7
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

                Case Else
                    e.KeyChar = Letras(e.KeyChar, False)

            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqCME_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' LIMPA VARIAVEIS DE PESQUISA
            frm_Nome = String.Empty
            frm_Chamou = String.Empty
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqCME_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' The search runs on the configured Cd_Pesquisar key only when Shift is not held;
            ' btn_Pesquisar sends this same key.
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                Pesquisar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqCME_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter is marked handled at form level, and Escape closes the form, which also runs
            ' the FormClosed cleanup.
            Select Case Asc(e.KeyChar)
                Case 13 : e.Handled = True
                Case 27 : Me.Close()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Metodo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        Try
            ' Changing the method re-runs the search only when there is non-blank text to search
            ' for.
            If Trim(txt_Texto.Text) <> "" Then
                Pesquisar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Campos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Campos.SelectedIndexChanged
        Try
            ' The method cannot be changed while field 0 is chosen.
            Select Case cmb_Campos.SelectedIndex
                Case Is = 0 : cmb_Metodo.Enabled = False
                Case Else : cmb_Metodo.Enabled = True
            End Select
            ' Switching fields discards the old search text and returns focus to the text box,
            ' where GotFocus updates the hint.
            txt_Texto.Text = ""
            txt_Texto.Focus()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqCME_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' Header alignment and company settings are applied at Load; images, tips, form settings
        ' and combo selections wait for Shown.
        Alinha_Header()
        Carrega_Configuracoes_Empresa()

    End Sub

    Private Sub frm_PesqCME_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            Carrega_Imagens()
            Dicas_BarraMenu(Me, Nav_Bar)
            Carrega_Configuracoes_Formulario(Me)

            ' A caller that did not set frm_Chamou falls back to frm_Nome, so the *_Relatorios
            ' routines still have a name to test.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            ' SELECIONA COMBO DE PESQUISA
            cmb_Campos.SelectedIndex = Codigo_Campo
            cmb_Metodo.SelectedIndex = X_Metodo

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Instead of calling Pesquisar directly, the click raises the Cd_Pesquisar key as a
            ' braced SendKeys code built by Busca_Descricao_Tecla, to be handled like the
            ' keystroke.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_MultiSelecao_Click(sender As System.Object, e As System.EventArgs) Handles btn_MultiSelecao.Click
        ' The multi-select button, a grid double-click and Enter in the grid all end in
        ' Selecionar.
        Selecionar()
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As System.EventArgs) Handles dgv_Pesquisa.DoubleClick
        Selecionar()
    End Sub

    Private Sub dgv_Pesquisa_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Selecionar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' Hands Informacao_Tabelas this form plus the fixed names TBL_CME and SEL_CME, tying
            ' the information button to this one table.
            Informacao_Tabelas(Me, "TBL_CME", "SEL_CME")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
