' Writes the code typed in txt_CME into CD_CME on every TMP_IMPORTAR_LANCAMENTOS row belonging to
' Codigo_Usuario.
Imports nMivorio.Feed
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports System.Windows.Forms
Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

    Private Sub AtualizarCodigoCmeLancamentos()

        Dim codigoCme As Long
        ' Empty or non-numeric text such as "12a" leaves the table untouched, and only the parsed
        ' Long goes into the SQL.
        If txt_CME.Text <> "" AndAlso Long.TryParse(txt_CME.Text, codigoCme) Then
            RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(String.Format("UPDATE TMP_IMPORTAR_LANCAMENTOS SET CD_CME = {0} WHERE CD_USUARIO = {1}", codigoCme, Codigo_Usuario))
        End If

    End Sub

End Class
