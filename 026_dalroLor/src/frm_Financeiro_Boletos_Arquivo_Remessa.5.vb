' Adds to the form a routine that only shows an exclamation message box captioned with the
' application title.
Imports Microsoft.VisualBasic.FileIO

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ' *************************************************************************************
    Private Sub Gera_Arquivo_Unibanco()

        ' MsgBox is modal, so the routine returns only after the user dismisses the box.
        MsgBox("FUNÇÃO NÃO DISPONÍVEL NESSA VERSÃO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

    End Sub

End Class
