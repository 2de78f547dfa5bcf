''' <summary>
''' Shows a modal-free waiting form whose only work happens in Shown, where the shared frm_Chamou
''' value picks which authorization check to run and stores its result in the shared
''' X_Autorizou_Credito. Any other frm_Chamou value leaves that flag unchanged. The Finally block
''' disposes the form whether the check succeeds or fails, so it lives only while Shown runs.
''' </summary>
Public Class frm_Aguardando_Autorizacao
    Private Const CP_NOCLOSE_BUTTON As Integer = &H200

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim myCp As CreateParams = MyBase.CreateParams
            ' Adding this class style bit turns off the window's close button, so the user cannot
            ' dismiss the form while the check is running.
            myCp.ClassStyle = myCp.ClassStyle Or CP_NOCLOSE_BUTTON
            Return myCp
        End Get
    End Property

    Private Sub frm_Aguardando_Autorizacao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    Private Sub frm_Aguardando_Autorizacao_Load(sender As Object, e As EventArgs) Handles Me.Load
    End Sub

    Private Sub frm_Aguardando_Autorizacao_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try

            Select Case frm_Chamou
                Case "frm_Orcamentos_Desconto"
                    X_Autorizou_Credito = Verifica_Orcamento_Autorizado()

                Case "frm_Requisicao_Desconto"
                    X_Autorizou_Credito = Verifica_Requisicao_Autorizado()

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        Finally
            Me.Dispose()
        End Try
    End Sub


End Class
