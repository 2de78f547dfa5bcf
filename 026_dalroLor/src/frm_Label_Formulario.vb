''' <summary>
''' Search-text prompt that returns its result through the shared txt_Search variable: Ok stores the
''' typed text, while Cancel and form load reset it to empty. Callers read txt_Search after the form
''' closes, and an empty value there cannot tell Cancel apart from Ok pressed with no text.
''' </summary>
Public Class frm_Label_Formulario

    Private Sub frm_Label_Formulario_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            MyBase.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        txt_Search = ""
        Me.Close()
    End Sub

    Private Sub btn_Ok_Click(sender As Object, e As EventArgs) Handles btn_Ok.Click
        txt_Search = txt_Texto_Procurar.Text
        Me.Close()
    End Sub

    Private Sub txt_Texto_Procurar_GotFocus(sender As Object, e As EventArgs) Handles txt_Texto_Procurar.GotFocus
        ComFocus(Me, txt_Texto_Procurar, "Texto a Procurar.", 0)
    End Sub

    Private Sub txt_Texto_Procurar_LostFocus(sender As Object, e As EventArgs) Handles txt_Texto_Procurar.LostFocus
        SemFocus(Me, txt_Texto_Procurar, 1)
    End Sub

    Private Sub frm_Label_Formulario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Label_Formulario_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Reset on load so that a value left from an earlier search is not returned if this form
        ' is closed without using either button.
        txt_Search = ""
    End Sub

End Class
