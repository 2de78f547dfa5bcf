' Writes values into named columns of the current row of an ADODB Recordset. The encrypted-text
' and numeric helpers first normalise their input, then pass it to the shared writer. That writer
' stores blank values as DBNull and reports COM errors to the user in a message box.
Imports Microsoft.Win32
Imports ADODB
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.BD
Imports System.Runtime.InteropServices
Imports Mivorio.Empresarial.Utilitario
Imports Mivorio.Empresarial.Entities
Imports dalroLor.nMivorio.Componentes.Extensoes

Partial Public Class frm_Filial
    Inherits System.Windows.Forms.Form

    Private Sub AtualizarCampoTextoCriptografado(tabela As Recordset, nomeColuna As String, valor As String)
        ' Blank text is passed on as "" without encryption, so the writer stores DBNull for it.
        Me.AtualizarCampoTabela(tabela, nomeColuna, If(String.IsNullOrWhiteSpace(valor), "", Mivorio.Empresarial.Servico.EncryptStringSample.Encrypt(valor)))
    End Sub

    Private Sub AtualizarCampoNumerico(tabela As Recordset, nomeColuna As String, valor As Long)
        ' A Long always passes IsNumeric, so the value goes through unchanged.
        Me.AtualizarCampoTabela(tabela, nomeColuna, If(IsNumeric(valor), valor, 0&))
    End Sub

    Private Sub AtualizarCampoTabela(tabela As Recordset, nomeColuna As String, valor As Object)
        Try
            Dim fields = tabela.Fields(nomeColuna)
            If fields Is Nothing Then
                Throw New Exception
            End If
            ' Any value whose text form is empty or whitespace-only is stored as DBNull.
            fields.Value = If(String.IsNullOrWhiteSpace(valor), DBNull.Value, valor)
        Catch ex As COMException
            ' A COM error from the lookup or the assignment is shown to the user instead of being
            ' rethrown.
            MsgBoxInformation(String.Format("A coluna '{0}' não existe na tabela '{1}'.{2}Verifique!", nomeColuna, ExtrairNomeTabela(tabela.Source), vbCrLf))
        Catch ex As Exception
            ' Other errors are rethrown as a plain Exception carrying only the original message.
            Throw New Exception(ex.Message)
        End Try
    End Sub

End Class
