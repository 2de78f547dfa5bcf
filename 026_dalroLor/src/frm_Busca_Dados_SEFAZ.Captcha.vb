''' <summary>
''' The state's verification image and the screen's keys: GerarCaptcha loads the image of the
''' state chosen in cmb_UF from the page the browser shows (the state's own loader), the
''' verification field is enabled only for the states that ask one, Confirmar imports the data
''' the page shows into the calling registration, and Esc leaves.
''' </summary>
Partial Public Class frm_Busca_Dados_SEFAZ

    ''' <summary>The states whose registry page asks for a verification image.</summary>
    Private Shared ReadOnly Estados_Captcha As String() = {"SC", "SP", "MT", "MS", "PR"}

    Private Sub GerarCaptcha()
        Try
            txt_Captcha.Text = ""
            pb_Captcha.Image = Nothing
            If navegador.Document Is Nothing Then Exit Sub
            Select Case cmb_UF.Text
                Case "SC" : CarregarCaptchaEstadoSantaCatarina()
                Case "SP" : CarregarCaptchaEstadoSaoPaulo()
                Case "MT" : CarregarCaptchaEstadoMatoGrosso()
                Case "MS" : CarregarCaptchaEstadoMatoGrossoDoSul()
                Case "PR" : CarregarCaptchaEstadoParana()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ControlarCaptchaHabilitado()
        Dim Pede_Captcha As Boolean = Estados_Captcha.Contains(cmb_UF.Text)
        txt_Captcha.Enabled = Pede_Captcha
        btn_Gerar_Nova_Imagem.Enabled = Pede_Captcha
    End Sub

    Private Sub Confirmar()
        Call Importar_Dados()
    End Sub

    Private Sub ExecutarAcaoTeclasAtalho(ByVal e As KeyEventArgs)
        If e.KeyCode = Cd_Sair OrElse e.KeyCode = Keys.Escape Then Me.Dispose()
    End Sub

End Class
