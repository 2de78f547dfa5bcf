' Keeps the due-date text box and the dtp_Vencimento picker in step: a non-empty date that passes
' Format_Data is copied into the picker on validation, and a failed format check cancels
' validation so focus stays. Each typed key is passed through Numeros first, and losing focus
' hands the box to SemFocus.
Imports System.Drawing.Imaging
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports System.Web.UI.WebControls
Imports System.Globalization.DateTimeFormatInfo

Partial Public Class frm_Notas_Faturamento_Parcelas
    Inherits System.Windows.Forms.Form

#Region " LostFocus "

#Region " DateTimePicker "

    Private Sub txt_DtVencimento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtVencimento.LostFocus
        SemFocus(Me, txt_DtVencimento, 1)
    End Sub

#End Region

#End Region

#Region " Validating "

#Region " DateTimePicker "

    Private Sub txt_DtVencimento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtVencimento.Validating
        Try

            If txt_DtVencimento.Text = "" Then
                ' Empty text only raises the error marker and returns without setting e.Cancel, so
                ' focus may still leave.
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, _Mensagens_Erro(298794))
                Exit Sub
            End If

            If Trim(txt_DtVencimento.Text) <> "" Then
                If Format_Data(txt_DtVencimento, txt_DtVencimento.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            ' Reached only after Format_Data accepted the text; any conversion exception goes to
            ' Trata_Erros.
            dtp_Vencimento.Value = CDate(txt_DtVencimento.Text)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & _Mensagens_Erro(5279) & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#End Region

#Region " KeyPress "

#Region " DateTextBox TextBox "

    Private Sub txt_DtVencimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtVencimento.KeyPress
        ' The typed key is replaced by the character whose code Numeros returns for the original
        ' key code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region

#End Region

End Class
