' Provides keyboard helpers for forms: one strips function-key suffixes from shortcut hint text,
' and the other, called from a KeyPress handler, makes Enter act like Tab and Escape close the
' form. Both report exceptions through Trata_Erros with the current method's name.
Imports System.Threading
Imports System.Data.SqlClient
Imports System.Threading.Thread
Imports System.Net.NetworkInformation
Imports Microsoft.Win32
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net.Http
Imports System.Drawing.Printing
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Bibliotecas.Operador
Imports System.Text.RegularExpressions.Regex
Imports System.Data.OleDb
Imports System.Globalization.CultureInfo
Imports System.Reflection
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.MercosMobile
Imports System.Globalization.NumberFormatInfo

Partial Public Module Procedures
    Private Function Limpa_Dica_Atalho(ByVal Ds_Dica As String) As String
        Try
            'retira as descrições dos atalhos
            Ds_Dica = Replace(Ds_Dica, " - F2", "")
            Ds_Dica = Replace(Ds_Dica, " - F3", "")
            Ds_Dica = Replace(Ds_Dica, " - F4", "")
            Ds_Dica = Replace(Ds_Dica, " - F5", "")
            Ds_Dica = Replace(Ds_Dica, " - F6", "")
            Ds_Dica = Replace(Ds_Dica, " - F7", "")
            Ds_Dica = Replace(Ds_Dica, " - F8", "")
            Ds_Dica = Replace(Ds_Dica, " - F9", "")
            Ds_Dica = Replace(Ds_Dica, " - F10", "")
            Ds_Dica = Replace(Ds_Dica, " - F11", "")
            Ds_Dica = Replace(Ds_Dica, " - F12", "")
            ' " - F1" is removed last because it is a prefix of " - F10" to " - F12"; removing it
            ' first would turn "Salvar - F10" into "Salvar0" instead of "Salvar".
            Ds_Dica = Replace(Ds_Dica, " - F1", "")

            Limpa_Dica_Atalho = Ds_Dica

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            ' On failure the caller gets an empty string, not the original text.
            Return ""
        End Try
    End Function


    Public Sub Enter_Tab(ByVal Formulario As Windows.Forms.Form, ByVal e As Windows.Forms.KeyPressEventArgs)
        Try
            ' Keys.Return and Keys.Escape convert to characters 13 and 27, the codes KeyPress
            ' delivers for those keys.
            If e.KeyChar = Convert.ToChar(Keys.Return) Then
                ' Marking the press handled stops the control from processing the Enter key
                ' itself.
                e.Handled = True
                ' SendKeys queues a Tab to the active window, so focus moves to the next control
                ' in tab order.
                SendKeys.Send("{TAB}")
                Thread.Sleep(100)
            End If
            If e.KeyChar = Convert.ToChar(Keys.Escape) Then
                e.Handled = True
                ' Escape closes the form passed in by the caller.
                Formulario.Close()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

End Module
