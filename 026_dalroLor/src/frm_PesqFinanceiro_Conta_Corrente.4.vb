' Lets the user look up checking accounts in a grid and, when the calling form's name begins with
' "frm_Rel_", copies the chosen account code and description into controls on the active MDI child
' whose names are held in txt_Relatorio and lbl_Relatorio. Alinha_Header works out the
' checking-account permission flag and formats the grid headers. Key and combo events drive
' Pesquisar. The shared frm_Chamou value both enables the copy-back step and is cleared, with
' frm_Nome, when the form closes.
Partial Public Class frm_PesqFinanceiro_Conta_Corrente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Name of the target control that receives the account code or codes; compared with each
    ''' control's Name in the copy-back loops.
    ''' </summary>
    Dim txt_Relatorio As String
    ''' <summary>
    ''' Name of the target control that receives the description, or the fixed multi-selection text.
    ''' </summary>
    Dim lbl_Relatorio As String

    Private Sub Selecionar_Relatorios()
        Try
            ' Mid takes the first 8 characters, exactly the length of "frm_Rel_", so only callers
            ' named with that prefix are filled.
            If Mid(frm_Chamou, 1, 8) = "frm_Rel_" Then
                ' The search is three levels deep: panels on the active MDI child, then GroupBoxes
                ' or Panels inside them, then their direct children. Controls nested deeper are
                ' not reached.
                For Each c In frm_Principal.ActiveMdiChild.Controls
                    If TypeName(c) = "Panel" Then
                        For Each g In c.Controls
                            If TypeName(g) = "GroupBox" Or TypeName(g) = "Panel" Then
                                For Each o In g.Controls
                                    Select Case o.Name
                                        Case txt_Relatorio
                                            ' With no current row, CurrentRow is Nothing and the
                                            ' exception is passed to Trata_Erros.
                                            o.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                                            ' Provider_Erro is called with an empty message for
                                            ' the box just filled.
                                            Provider_Erro(frm_Principal.ErrorProvider, o, "", ErrorIconAlignment.MiddleLeft)
                                        Case lbl_Relatorio
                                            o.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                                    End Select
                                Next
                            End If
                        Next
                    End If
                Next
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Multi_Selecao_Relatorios()
        Try
            If Mid(frm_Chamou, 1, 8) = "frm_Rel_" Then
                For Each c In frm_Principal.ActiveMdiChild.Controls
                    If TypeName(c) = "Panel" Then
                        For Each g In c.Controls
                            If TypeName(g) = "GroupBox" Or TypeName(g) = "Panel" Then
                                For Each o In g.Controls
                                    Select Case o.Name
                                        Case txt_Relatorio
                                            o.Text = ""
                                            ' Rows are read in index order, not in the order the
                                            ' user selected them.
                                            For i = 0 To dgv_Pesquisa.RowCount - 1
                                                If dgv_Pesquisa.Rows(i).Selected = True Then
                                                    ' Each selected code is followed by ";". For
                                                    ' example, codes 3 and 7 build "3;7;".
                                                    o.Text = o.Text & dgv_Pesquisa.Rows(i).Cells("CD_CONTA_CORRENTE").Value & ";"
                                                End If
                                            Next
                                            ' Drops the trailing ";" so "3;7;" becomes "3;7". With
                                            ' no selected row the text is empty, the length passed
                                            ' is -1, Mid rejects it, and the exception goes to
                                            ' Trata_Erros.
                                            o.Text = Mid(o.Text, 1, Len(o.Text) - 1)
                                            Provider_Erro(frm_Principal.ErrorProvider, o, "", ErrorIconAlignment.MiddleLeft)
                                        Case lbl_Relatorio
                                            ' The description control cannot show several
                                            ' accounts, so it gets a fixed label.
                                            o.Text = "SELEÇÃO MULTIPLA"
                                    End Select
                                Next
                            End If
                        Next
                    End If
                Next
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub Alinha_Header()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            ' DoEvents lets the status text paint before the count queries below block the UI
            ' thread.
            Application.DoEvents()

            ' A numeric group code means access is checked by group. Otherwise the user's own
            ' access rows are counted. The flag is 1 when at least one row exists and 0 otherwise.
            If IsNumeric(Cod_Grupo_Usuario) Then
                ' The code is concatenated straight into the filter text passed to Busca_Count.
                If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", "CD_GRUPO = " & (Cod_Grupo_Usuario)) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            Else
                If Busca_Count("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", "CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            End If

            dgv_Pesquisa.Columns("CD_CONTA_CORRENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_AGENCIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_CONTACORRENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("X_CONTA_ADIANTAMENTO_FORNECEDOR_DESCRICAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("X_CONTA_ADIANTAMENTO_CLIENTE_DESCRICAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Set after the columns are formatted, so that rebinding the grid does not add columns
            ' generated from the data source.
            dgv_Pesquisa.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Texto.GotFocus
        Try

            Call ComFocus(Me, txt_Texto, "", 0)
            ' Index 0 searches by account code and index 1 by account number. Any other index
            ' leaves the previous hint in place.
            Select Case cmb_Campos.SelectedIndex
                Case 0
                    st_Pesquisa.Text = "Código da Conta Corrente."
                Case 1
                    st_Pesquisa.Text = "Numero da Conta Corrente."
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqFinanceiro_Conta_Corrente_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' Clears the shared caller state so a later opening does not copy into the form that
            ' called this one before.
            frm_Nome = String.Empty
            frm_Chamou = String.Empty

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqFinanceiro_Conta_Corrente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try

            ' Only the configured search key without Shift triggers a search. Leaving Handled
            ' False lets the key keep travelling.
            If (CInt(e.KeyCode) = Cd_Pesquisar) And Not (e.Shift) Then
                e.Handled = False
                Call Pesquisar()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqFinanceiro_Conta_Corrente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Try

            Select Case (Asc(e.KeyChar))
                ' Enter (13) is marked handled so it inserts no character. Escape (27) closes the
                ' form.
                Case 13
                    e.Handled = True
                Case 27
                    Me.Close()
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqEmpresa_Load(sender As Object, e As EventArgs)
        ' Loading only delegates to Alinha_Header, which sets the permission flag and the header
        ' alignment.
        Call Alinha_Header()
    End Sub


    Private Sub txt_Texto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Texto.KeyDown
        Try

            ' Return in the search box runs the search directly.
            If e.KeyCode = Keys.Return Then
                Call Pesquisar()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Texto.KeyPress
        Try
            Select Case cmb_Campos.SelectedIndex
                Case 0
                    ' For the code field, the character's numeric code goes through Numeros and
                    ' back to a Char. For the number field, Letras is applied with False.
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                Case 1
                    e.KeyChar = Letras(e.KeyChar, False)
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Metodo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        Try
            ' Switching the match method reruns the search only if there is non-blank text to
            ' search with.
            If Trim(txt_Texto.Text) <> "" Then Call Pesquisar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged
        Try
            ' The method combo is only used for index 1 and above. Searching by code (index 0)
            ' disables it.
            Select Case cmb_Campos.SelectedIndex
                Case 0
                    cmb_Metodo.Enabled = False
                Case Else
                    cmb_Metodo.Enabled = True
            End Select
            ' Clearing the text and refocusing triggers GotFocus, which updates the hint for the
            ' newly chosen field.
            txt_Texto.Text = ""
            txt_Texto.Focus()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Texto.LostFocus
        ' Counterpart of the ComFocus call made when the box gains focus.
        Call SemFocus(Me, txt_Texto, 1)
    End Sub

End Class
