' Handles the keyboard, selector and lifecycle events of a search form, and sends each request to
' Pesquisar, which runs the search. The field selector cmb_Campos controls which characters the
' text box accepts and whether the method selector is enabled. Changing the field also clears the
' search text. Each handler catches its own exceptions and passes them to Trata_Erros with the
' handler's method name, so they are not raised further.
Imports System.Data.SqlClient
Imports Mivorio.Bibliotecas
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresaria.DBO
Imports Mivorio.FormBase
Imports SummaryDataGrid

Partial Public Class frm_PesqPadrao
   Inherits System.Windows.Forms.Form

   Friend WithEvents txt_Texto As System.Windows.Forms.TextBox
   Friend WithEvents cmb_Metodo As System.Windows.Forms.ComboBox
   Friend WithEvents cmb_Campos As System.Windows.Forms.ComboBox

   Private Sub frm_PesqPadrao_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
      Try
         ' Resets both shared names to empty when the form closes, so they do not carry over after
         ' this form is gone.
         Frm_Nome = String.Empty : Frm_Chamou = String.Empty
      Catch ex As Exception
         Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub
   Private Sub frm_PesqPadrao_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
      Try
         ' Both shortcuts work only without Shift, and both leave e.Handled False so the key is
         ' not marked as consumed.
         If e.KeyCode = Cd_Pesquisar And e.Shift = False Then e.Handled = False : Call Pesquisar()
         If e.KeyCode = Cd_InfoTab And e.Shift = False Then e.Handled = False : btn_Informacao_Click(Me, e)

      Catch ex As Exception
         Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub
   Private Sub frm_PesqPadrao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
      Dim KeyAscii As Integer = Asc(e.KeyChar)
      Try
         Select Case KeyAscii
            ' Enter (13) is marked handled and does nothing else here, while Escape (27) closes
            ' the form.
            Case 13
               e.Handled = True
            Case 27
               Me.Close()
         End Select
      Catch ex As Exception
         Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub
   Private Sub txt_Texto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Texto.KeyDown
      Try
         If e.KeyCode = Keys.Enter Then Call Pesquisar()
      Catch ex As Exception
         Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub
   Private Sub txt_Texto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Texto.KeyPress
      Try
         ' Replaces the typed character with the filtered one: field 0 passes its character code
         ' through Numeros, field 1 passes it through Letras, and any other field keeps input
         ' unchanged.
         Select Case cmb_Campos.SelectedIndex
            Case 0
               e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
            Case 1
               e.KeyChar = Letras(e.KeyChar, False)
         End Select

      Catch ex As Exception
         Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub
   Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmb_Metodo.SelectedIndexChanged
      Try
         ' Re-runs the search for the new method only when text is already present, so text of
         ' only spaces triggers nothing.
         If Trim(txt_Texto.Text) <> "" Then Call Pesquisar()
      Catch ex As Exception
         Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub
   Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmb_Campos.SelectedIndexChanged
      Try
         ' Field 0 offers no choice of method, so its selector is disabled, while every other
         ' field enables it.
         Select Case cmb_Campos.SelectedIndex
            Case 0
               cmb_Metodo.Enabled = False
            Case Else
               cmb_Metodo.Enabled = True
         End Select
         ' Clearing the text keeps characters typed under the old field's filter out of a search
         ' on the new field.
         txt_Texto.Text = ""
         txt_Texto.Focus()
      Catch ex As Exception
         Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Texto_LostFocus(sender As Object, e As EventArgs) Handles txt_Texto.LostFocus
      Call SemFocus(Me, txt_Texto, 1)
   End Sub

   Private Sub frm_PesqPadrao_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
      ' Sets up the grid header alignment once, when the form loads.
      Call Alinha_Header()
   End Sub
End Class
