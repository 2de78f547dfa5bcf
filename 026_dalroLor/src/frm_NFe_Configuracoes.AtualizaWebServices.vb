Partial Public Class frm_NFe_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>Reloads the configuration shown, so the screen reflects the schema versions just written.</summary>
    Private Sub Atualiza_WebServices()
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        Codigo_Pesquisado = CLng(lbl_Cod.Text)
        Localizar()
    End Sub

End Class
