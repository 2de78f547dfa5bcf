' Lets the user build email title, header and footer templates by appending placeholder tokens
' such as [CD_PEDIDO] to one of six named text boxes, and turns the own SMTP account fields on or
' off from the default-email checkbox. Each menu handler reads Me.ActiveControl when clicked, so
' focus must still be on the target box; any other focused control is left unchanged.
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Email_Configuracao
    Inherits System.Windows.Forms.Form

    Private Sub mnuNumeroPedido_Click(sender As Object, e As EventArgs) Handles mnuNumeroPedido.Click

        Select Case Me.ActiveControl.Name
            Case "txt_Rodape_Email_NFSe", "txt_Cabecalho_Email_NFSe", "txt_Titulo_Padrao_NFSe", "txt_Titulo_Padrao", "txt_Cabecalho_Email", "txt_Rodape_Email"
                ' The token goes at the end of the text, not at the caret, and starts with a comma
                ' even when the box was empty.
                Me.ActiveControl.Text += ", NR. PEDIDO : [CD_PEDIDO]"
        End Select

    End Sub

    Private Sub mnuCodigoOrdemServico_Click(sender As Object, e As EventArgs) Handles mnuCodigoOrdemServico.Click

        Select Case Me.ActiveControl.Name
            Case "txt_Rodape_Email_NFSe", "txt_Cabecalho_Email_NFSe", "txt_Titulo_Padrao_NFSe", "txt_Titulo_Padrao", "txt_Cabecalho_Email", "txt_Rodape_Email"
                Me.ActiveControl.Text += ", NR. ORDEM SERVIÇO : [CD_ORDEM_SERVICO]"
        End Select

    End Sub

    Private Sub mnuCodigoOcamento_Click(sender As Object, e As EventArgs) Handles mnuCodigoOcamento.Click

        Select Case Me.ActiveControl.Name
            Case "txt_Rodape_Email_NFSe", "txt_Cabecalho_Email_NFSe", "txt_Titulo_Padrao_NFSe", "txt_Titulo_Padrao", "txt_Cabecalho_Email", "txt_Rodape_Email"
                Me.ActiveControl.Text += ", NR. ORÇAMENTO : [CD_ORCAMENTO]"
        End Select


    End Sub

#Region "GERENCIAR QUE SERVIÇOS USARAM EMAIL PADRAO E QUE NÃO"
    Private Sub chb_utilizar_email_padrao_Click(sender As Object, e As EventArgs) Handles chb_utilizar_email_padrao.Click
        ValidarUtilizacaoEmailPadrao()
    End Sub

    Private Sub chb_utilizar_email_padrao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles chb_utilizar_email_padrao.Validating
        ValidarUtilizacaoEmailPadrao()
    End Sub

    ''' <summary>
    ''' Runs on both Click and Validating, so the fields match the checkbox whether it is clicked or
    ''' loses focus; checked turns off every own-account field.
    ''' </summary>
    Private Sub ValidarUtilizacaoEmailPadrao()

        Try

            ' While btn_Salvar is disabled, the fields keep whatever enabled state they already
            ' had.
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            Dim habilitado As Boolean = Not chb_utilizar_email_padrao.Checked
            txt_Email.Enabled = habilitado
            txt_Nome_Conta_Email.Enabled = habilitado
            txt_Email_Senha.Enabled = habilitado
            txt_SMTP_Email.Enabled = habilitado
            txt_Porta_Email.Enabled = habilitado
            cmb_SSL_Padrao.Enabled = habilitado
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
