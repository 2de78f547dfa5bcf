' Prepares a Windows form so that releasing Print Screen replaces the clipboard contents with a
' fixed text, then passes the form to Type_Cast; errors in either routine go to Trata_Erros with
' the method's name.
Imports System.Data.OleDb
Imports ADODB
Partial Public Module Procedures

    Public Sub Carrega_Configuracoes_Formulario(ByVal Formulario As System.Windows.Forms.Form)
        Try
            ' With KeyPreview on, the form receives key events before the focused control does, so
            ' Key_UP runs whichever control has focus.
            Formulario.KeyPreview = True
            AddHandler Formulario.KeyUp, AddressOf Key_UP
            Call Type_Cast(Formulario)
            Exit Sub
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
        End Try
    End Sub


    Private Sub Key_UP(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            If e.KeyCode = Keys.PrintScreen Then
                ' Runs on key release, replacing any clipboard contents.
                Clipboard.SetText("Mivorio Empresarial")
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
        End Try
    End Sub


End Module
