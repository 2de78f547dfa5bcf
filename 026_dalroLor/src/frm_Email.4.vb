' Fills the email form's recipient box with the customer and carrier addresses stored for one
' billing entry. It reads them through an ADODB recordset on the shared CnBanco connection.
Imports System.Net.Mail
Imports System.Net.Mime.MediaTypeNames
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports Mivorio.Empresarial.Repositorio
Imports System.Data.OleDb
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Email
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Destinatario As System.Windows.Forms.TextBox

    Private Sub buscarEmailCliente(cdLancamento As Integer)
        Dim ssql As String = ""

        Dim rs As New ADODB.Recordset
        With rs
            .ActiveConnection = CnBanco
            ' A client-side cursor makes RecordCount report the real number of rows, which the
            ' check below depends on.
            .CursorLocation = CursorLocationEnum.adUseClient
        End With

        ssql = "SELECT DS_EMAIL_CLIENTE AS DS_EMAIL, DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & cdLancamento

        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, ssql)

        ' When no row matches, the box keeps whatever text it already had.
        If rs.RecordCount > 0 Then

            If Not IsDBNull(rs("DS_EMAIL").Value) Then
                Me.txt_Destinatario.Text = String.Format("{0};{1}", rs("DS_EMAIL").Value, rs("DS_EMAIL_TRANSPORTADOR").Value)
            Else
                Me.txt_Destinatario.Text = ""
            End If

        End If
        rs.Close()
        rs = Nothing
    End Sub
End Class
