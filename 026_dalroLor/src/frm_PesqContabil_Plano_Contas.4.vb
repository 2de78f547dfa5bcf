' Lookup form for chart-of-accounts entries. The user picks a field in cmb_Campos and types in
' txt_Texto, where each keystroke is filtered by that field. Enter, the configured search key or a
' change of cmb_Metodo then runs Pesquisar against dgv_Pesquisa. When the calling form's name in
' Variaveis.frm_Chamou starts with "frm_Rel_", the two selection routines copy the chosen code and
' description from the grid into that caller's controls. They find those controls by the names
' held in txt_Relatorio and lbl_Relatorio, so these must be set before either routine runs.
' Closing the form clears frm_Nome and frm_Chamou.
Partial Public Class frm_PesqContabil_Plano_Contas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Name of the control on the active MDI child that receives the account code (CD_CONTA),
    ''' matched against each control's Name.
    ''' </summary>
    Dim txt_Relatorio As String
    ''' <summary>
    ''' Name of the control that receives the account description, or the text "SELEÇÃO MULTIPLA"
    ''' when several rows are chosen.
    ''' </summary>
    Dim lbl_Relatorio As String

    Private Sub Selecionar_Relatorios() ' Seta o Formulario que Chamou esta Tela

        Try
            ' Only callers whose name starts with "frm_Rel_" are filled. The walk goes exactly
            ' three levels deep: Panels on the active MDI child, then GroupBoxes or Panels inside
            ' them, then their children. A target placed directly on the form or nested deeper is
            ' never reached.
            If Mid(Variaveis.frm_Chamou, 1, 8) = "frm_Rel_" Then
                For Each ctr In frm_Principal.ActiveMdiChild.Controls

                    If TypeName(ctr) = "Panel" Then
                        For Each ctr1 In ctr.Controls
                            If TypeName(ctr1) = "GroupBox" Or TypeName(ctr1) = "Panel" Then
                                For Each ctr2 In ctr1.Controls
                                    Dim rp = ctr2.Name
                                    If rp = txt_Relatorio Then
                                        ' Reads the grid's current row. If no row is current,
                                        ' CurrentRow is Nothing and the resulting exception is
                                        ' reported through Trata_Erros.
                                        ctr2.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                                        ' Passing an empty message removes any error icon left on
                                        ' the target control.
                                        Provider_Erro(frm_Principal.ErrorProvider, ctr2, "", ErrorIconAlignment.MiddleLeft)
                                    ElseIf rp = lbl_Relatorio Then
                                        ctr2.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                                    End If
                                Next
                            End If
                        Next
                    End If

                Next
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub Multi_Selecao_Relatorios() ' Seta o Formulario que Chamou esta Tela
        Try
            ' Same three-level search as Selecionar_Relatorios, but the code control receives
            ' every selected account instead of only the current row.
            If Mid(Variaveis.frm_Chamou, 1, 8) = "frm_Rel_" Then
                For Each ctr In frm_Principal.ActiveMdiChild.Controls

                    If TypeName(ctr) = "Panel" Then
                        For Each ctr1 In ctr.Controls
                            If TypeName(ctr1) = "GroupBox" Or TypeName(ctr1) = "Panel" Then
                                For Each ctr2 In ctr1.Controls

                                    Dim rp = ctr2.Name
                                    If rp = txt_Relatorio Then
                                        ctr2.Text = ""
                                        ' Appends the code of each selected row in grid order,
                                        ' followed by a semicolon. For example, selected rows with
                                        ' codes 101 and 205 give "101;205;".
                                        For i As Integer = 0 To dgv_Pesquisa.RowCount - 1
                                            If dgv_Pesquisa.Rows(i).Selected Then
                                                ctr2.Text = ctr2.Text & dgv_Pesquisa.Rows(i).Cells("CD_CONTA").Value & ";"
                                            End If
                                        Next
                                        ' Cuts the last character, so "101;205;" becomes
                                        ' "101;205".
                                        ctr2.Text = Mid(CStr(ctr2.Text), 1, Len(ctr2.Text) - 1)
                                        Provider_Erro(frm_Principal.ErrorProvider, ctr2, "", ErrorIconAlignment.MiddleLeft)

                                    ElseIf rp = lbl_Relatorio Then
                                        ctr2.Text = "SELEÇÃO MULTIPLA"
                                    End If
                                Next
                            End If
                        Next

                    End If

                Next
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub Alinha_Header()
        Try
            ' The columns are looked up by name, so the grid must already define CD_CONTA,
            ' X_TIPO_CONTA and DS_ATIVO_EXTENSO, or the lookup throws.
            dgv_Pesquisa.Columns("CD_CONTA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("X_TIPO_CONTA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_ATIVO_EXTENSO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' With automatic generation off, binding data later fills only the columns already
            ' defined rather than adding new ones.
            dgv_Pesquisa.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Texto_GotFocus(sender As Object, e As EventArgs) Handles txt_Texto.GotFocus
        Try
            ComFocus(Me, txt_Texto, "", 0)
            ' Sets the status text to describe what to type for the chosen field. The case numbers
            ' follow the order of the items in cmb_Campos.
            Select Case cmb_Campos.SelectedIndex
                Case 0 ' Pesquisa pelo Código da Conta
                    st_Pesquisa.Text = "Código da Conta Contábil."
                Case 1 ' Pesquisa pela Nome da Conta
                    st_Pesquisa.Text = "Nome da Conta Contábil."
                Case 2 ' Pesquisa por CPF/CNPJ
                    st_Pesquisa.Text = "Número do CPF/CNPJ."
                Case 3 ' Pesquisa Classificacao
                    st_Pesquisa.Text = "Classificação da Conta Contábil."
                Case 4 ' Conta Vinculada
                    st_Pesquisa.Text = "Código da Conta Vinculada."
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqContabil_Plano_Contas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' Limpa as Variaveis de controle da pesquisa
            frm_Nome = String.Empty
            frm_Chamou = String.Empty

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqContabil_Plano_Contas_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Chama a Pesquisa de Banco
            If e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                Pesquisar()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqContabil_Plano_Contas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            Select Case Asc(e.KeyChar)
                ' Enter (13) is marked handled so the form does nothing further with it. Escape
                ' (27) closes the form, which triggers the FormClosed cleanup.
                Case 13
                    e.Handled = True
                    Exit Sub
                Case 27
                    Me.Close()
                    Exit Sub
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Texto.KeyDown
        Try

            ' Enter in the text box starts the search straight away.
            If e.KeyCode = Keys.Enter Then
                Pesquisar()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Texto.KeyPress
        Try

            ' For the code fields (0 and 4), the character code is passed through Numeros. Every
            ' other field goes through Letras. In both cases the returned value replaces the typed
            ' character.
            Select Case cmb_Campos.SelectedIndex
                Case 0, 4 ' Código da Conta / Conta Vinculada
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                Case Else
                    e.KeyChar = Letras(e.KeyChar, False)
            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        Try
            ' A new search method reruns the search only when the text box holds something other
            ' than blanks.
            If Trim(txt_Texto.Text) <> "" Then
                Pesquisar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged
        Try
            Select Case cmb_Campos.SelectedIndex
                ' The method combo is disabled for the code fields and enabled for the rest.
                Case 0, 4 ' Código da Conta / Conta Vinculada
                    cmb_Metodo.Enabled = False
                Case Else
                    cmb_Metodo.Enabled = True
            End Select
            ' Clearing the text and returning focus keeps text typed under the previous field's
            ' key filter from being searched under the new field.
            txt_Texto.Text = ""
            txt_Texto.Focus()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_LostFocus(sender As Object, e As EventArgs) Handles txt_Texto.LostFocus
        ' Counterpart to the ComFocus call in txt_Texto_GotFocus.
        SemFocus(Me, txt_Texto, 1)
    End Sub

    Private Sub frm_PesqContabil_Plano_Contas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Runs the header alignment and turns off column generation before any search fills the
        ' grid.
        Alinha_Header()
    End Sub

End Class
