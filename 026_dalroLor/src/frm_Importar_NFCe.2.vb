' Sets the menu button images from the main form's shared image list and runs a countdown that
' keeps the Zen NFCe query button disabled for a fixed number of minutes. IniciarCronometro starts
' the timer, fixes the deadline and disables the button. AtualizarCronometro refreshes the label
' while the deadline lies ahead and calls PararCronometro once it passes, which re-enables the
' button. The waiting flag and deadline fields are shared across these methods.
Partial Public Class frm_Importar_NFCe
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Imagens()

        Try

            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Executar.Image = frm_Principal.img_Menus.Images(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Importar.Image = frm_Principal.img_Menus.Images(20)
            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                         Me.Name,
                          Nothing)

        End Try

    End Sub
    Private Sub IniciarCronometro()
        Me.timerPesquisaZen.Start()

        ' The deadline is set only when no wait is running, so starting again mid-countdown keeps
        ' the current deadline.
        If Not _isTempoEsperaPesquisaZen Then
            _tempoRestantePesquisaZen = DateTime.Now.AddMinutes(Variaveis._tempoFixoPesquisaZen)
        End If

        _isTempoEsperaPesquisaZen = True

        LblTimerZen.ForeColor = Color.Red
        Me.btnConsultaNfceZen.Enabled = False
        AtualizarLabel()

    End Sub
    Private Sub PararCronometro()
        Me.timerPesquisaZen.Stop()
        _isTempoEsperaPesquisaZen = False
        _tempoRestantePesquisaZen = DateTime.Now.AddMinutes(Variaveis._tempoFixoPesquisaZen)
        Me.btnConsultaNfceZen.Enabled = True

        LblTimerZen.ForeColor = Color.Green
        LblTimerZen.Text = "Liberado!"
    End Sub
    Private Sub AtualizarCronometro()

        If _tempoRestantePesquisaZen > DateTime.Now Then
            AtualizarLabel()
        Else
            PararCronometro()
        End If

    End Sub

    Private Sub AtualizarLabel()

        Dim tempoRestante As TimeSpan = _tempoRestantePesquisaZen - DateTime.Now

        ' Clamping keeps the label from showing negative time once the deadline has passed.
        If tempoRestante.TotalSeconds < 0 Then
            tempoRestante = TimeSpan.Zero
        End If

        ' TimeSpan.Minutes drops whole hours, so a 65-minute remainder would display as 05:00.
        Dim minutes As Integer = tempoRestante.Minutes
        Dim seconds As Integer = tempoRestante.Seconds
        LblTimerZen.Text = $"Tempo Restante: {minutes:D2}:{seconds:D2}"

    End Sub

    Private Function removerVirgula(valor As Decimal) As String
        ' Decimal.ToString follows the current culture, so in a culture with a comma decimal
        ' separator 12.5 becomes "12,5" and then "12.5".
        Return valor.ToString().Replace(",", ".")
    End Function


End Class
