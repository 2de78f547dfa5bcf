' Event handlers for a three-column search form, tying keyboard input and the two combo boxes to
' the shared Pesquisar routine. The field chosen in cmb_Campos decides how each keystroke in
' txt_Texto is filtered and whether cmb_Metodo can be used. A search runs from the Cd_Pesquisar
' key, from Enter in the text box, or when the method changes while text is present. Closing the
' form clears frm_Nome and frm_Chamou. Most handlers catch exceptions and pass the message, the
' current method name and the form name to Trata_Erros.
Partial Public Class frm_PesqPadrao_Tres_Colunas
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Texto As System.Windows.Forms.TextBox
    Friend WithEvents cmb_Metodo As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_Campos As System.Windows.Forms.ComboBox

    Private Sub frm_PesqPadrao_Tres_Colunas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            frm_Nome = String.Empty
            frm_Chamou = String.Empty
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_PesqPadrao_Tres_Colunas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' The Cd_Pesquisar key starts a search only when Shift is not held, and Handled stays
            ' False so the key is not consumed.
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                Pesquisar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_PesqPadrao_Tres_Colunas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            ' Character code 27 is Escape, which closes the form, and 13 is Enter, which is marked
            ' handled so no Enter character is processed further.
            Select Case Asc(e.KeyChar)
                Case 27
                    Me.Close()
                Case 13
                    e.Handled = True
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Texto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Texto.KeyDown
        Try
            If e.KeyCode = System.Windows.Forms.Keys.Enter Then
                Pesquisar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Texto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Texto.KeyPress
        Try
            ' Field index 0 passes each typed character's code through Numeros, and index 1 passes
            ' the character through Letras. Any other index, including -1 when no field is
            ' selected, leaves keystrokes unchanged.
            Select Case cmb_Campos.SelectedIndex
                Case 0
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                Case 1
                    e.KeyChar = CChar(Letras(e.KeyChar, False))
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub cmb_Metodo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        Try
            ' Whitespace-only text is treated as empty, so changing the method does not search
            ' without a term.
            If Trim(txt_Texto.Text) <> "" Then Pesquisar()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub cmb_Campos_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmb_Campos.SelectedIndexChanged
        Try
            ' Index 0 disables the method selector, and every other field, including no selection,
            ' enables it.
            Select Case cmb_Campos.SelectedIndex
                Case 0
                    cmb_Metodo.Enabled = False
                Case Else
                    cmb_Metodo.Enabled = True
            End Select
            ' Text typed under the previous field's filter is cleared, and focus returns to the
            ' box for the new field.
            txt_Texto.Text = ""
            txt_Texto.Focus()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Texto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Texto.LostFocus
        SemFocus(Me, txt_Texto, 1)
    End Sub
    Private Sub frm_PesqPadrao_Tres_Colunas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Alinha_Header()
    End Sub
End Class
